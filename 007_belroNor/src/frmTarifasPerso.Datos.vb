' Loads one tariff into the editing controls and five DataTables, and writes the edited tables
' back into it when the edit is accepted. meteDatos copies the tariff into laTarifaActual and
' rebuilds the tables; the check box and combo handlers change one setting and call meteDatos
' again; sacaDatosTablas reads the tables back into laTarifaActual before BAceptar_Click stores a
' copy in lasTarifas. The flag bMeMeto is False while controls are being filled, so the change
' handlers ignore events that the filling itself raises. btnAccion_Click enters edit mode and
' BAceptar_Click leaves it, each switching the same panels and toolbar buttons in opposite
' directions.
Imports funGene
Imports funGene.funMates
Imports funGene.funMisce
Imports funGene.funDeclara
Imports funGene.funVacia
Imports funGene.funFecha

Imports braraZo.funParaDataGridView
Imports braraZo.funVarios
Imports braraZo.clsNuevaToolBar
Imports braraZo.clsColoresGrid
Imports braraZo.clsHeaderDecorator

Imports funGDI

Imports System.Drawing.Printing

Partial Public Class frmTarifasPerso
    Inherits braraZo.ctlFormRelleno

#Region "Controles"
#End Region

#Region "Variables Locales"
    'Private Variables Locales

    ' Constantes

#End Region

#Region "Funciones Locales"
    ''' <summary>
    ''' Works on the copy returned by clonaClase, so grid edits and setting changes touch the
    ''' collection's tariff only when BAceptar_Click stores a new copy. The layout of table 5
    ''' depends on nUMPER and, for 3 periods, on the two calendar flags.
    ''' </summary>
    Private Function meteDatos(ByVal laTarifa As clsTarifa) As Boolean
        Dim i As Integer, j As Integer
        Dim oRow As DataRow
        ' Setting Checked and SelectedIndex below raises the change handlers; with bMeMeto False
        ' they return at once instead of calling meteDatos again from inside itself.
        bMeMeto = False

        laTarifaActual = laTarifa.clonaClase()
        txtDatos_1.Text = laTarifaActual.iDE.ToString
        txtDatos_2.Text = laTarifaActual.Nombre
        txtDatos_3.Text = laTarifaActual.nTensionMin.ToString
        txtDatos_4.Text = laTarifaActual.nTensionMax.ToString
        txtDatos_5.Text = laTarifaActual.nPotenciaMin.ToString
        txtDatos_6.Text = laTarifaActual.nPotenciaMax.ToString

        chkDatos_1.Checked = laTarifaActual.bPotPorPer
        chkDatos_2.Checked = laTarifaActual.bReactiva
        chkDatos_3.Checked = laTarifaActual.bFestivos
        chkDatos_4.Checked = laTarifaActual.bEstacion
        ' Combo index maps to the period count as 0→1, 1→2, 2→3 and 3→6, so a tariff with 6
        ' periods selects item 3.
        cmbDatos_1.SelectedIndex = IIf(laTarifaActual.nUMPER = 6, 3, laTarifaActual.nUMPER - 1)

        ' The per-period power option needs more than one period, and the holiday and season
        ' options only apply to the 3-period layout.
        chkDatos_1.Visible = (laTarifaActual.nUMPER > 1)
        chkDatos_3.Visible = (laTarifaActual.nUMPER = 3)
        chkDatos_4.Visible = (laTarifaActual.nUMPER = 3)

        DataGridView_3.Enabled = laTarifaActual.bReactiva
        DataGridView_4.Enabled = (laTarifaActual.nUMPER = 6)
        DataGridView_5.Enabled = (laTarifaActual.nUMPER > 1)

        'Tabla 2
        miTabla_2.Clear()
        ' Columns are rebuilt on every load because their number varies: with nUMPER = 3 and
        ' bPotPorPer the table has Mes, Potencia_1 to 3 and Energia_1 to 3, i.e. 7 columns;
        ' without bPotPorPer it has 5.
        miTabla_2.Columns.Clear()
        miTabla_2.Columns.Add(New DataColumn("Mes", GetType(System.String)))
        miTabla_2.Columns.Add(New DataColumn("Potencia_1", GetType(System.Double)))
        If laTarifaActual.bPotPorPer And laTarifaActual.nUMPER > 1 Then
            For j = 2 To laTarifaActual.nUMPER
                miTabla_2.Columns.Add(New DataColumn("Potencia_" & j.ToString, GetType(System.Double)))
            Next j
        End If
        For j = 1 To laTarifaActual.nUMPER
            miTabla_2.Columns.Add(New DataColumn("Energia_" & j.ToString, GetType(System.Double)))
        Next j
        'Tabla 2 Rellena-2
        ' The grid is bound again so that it takes the rebuilt columns: Mono's grid keeps the
        ' columns it had when bound, and styling them by index then runs past its last column.
        DataGridView_2.DataSource = Nothing
        DataGridView_2.DataSource = dv_2
        ' Styling and the header decorator are applied after rebinding, so they see the new column
        ' set.
        agregarEstiloDataGrid(DataGridView_2)
        objREnderer_2 = New braraZo.clsHeaderDecorator(DataGridView_2)
        ' One row per month, in month order; sacaDatosTablas later reads row i - 1 as month i, so
        ' the rows must stay in this order.
        For i = 1 To 12
            oRow = miTabla_2.NewRow()
            oRow.Item("Mes") = funTrasero.funDeclara.aMeses(i)
            oRow.Item("Potencia_1") = laTarifaActual.aCostPot(i, 1)
            If laTarifaActual.bPotPorPer And laTarifaActual.nUMPER > 1 Then
                For j = 2 To laTarifaActual.nUMPER
                    oRow.Item("Potencia_" & j.ToString) = laTarifaActual.aCostPot(i, j)
                Next j
            End If
            For j = 1 To laTarifaActual.nUMPER
                oRow.Item("Energia_" & j.ToString) = laTarifaActual.aCostEne(i, j)
            Next j
            miTabla_2.Rows.Add(oRow)
            oRow = Nothing
        Next i

        'Tabla 3
        miTabla_3.Rows.Clear()
        If laTarifaActual.bReactiva Then
            ' aCostRea is read from index 1 up to its upper bound; index 0 is not shown in the
            ' grid.
            For i = 1 To laTarifaActual.aCostRea.GetUpperBound(0)
                oRow = miTabla_3.NewRow()
                oRow.Item("Num") = i
                oRow.Item("Desde") = laTarifaActual.aCostRea(i).nDesde
                oRow.Item("Hasta") = laTarifaActual.aCostRea(i).nHasta
                oRow.Item("Coste") = laTarifaActual.aCostRea(i).nDatoS
                miTabla_3.Rows.Add(oRow)
                oRow = Nothing
            Next i
            ' validarGrid3 rewrites Desde and Hasta into a contiguous band chain before the Hasta
            ' column is locked below.
            validarGrid3()
            ' Column 2 (Hasta) is made read-only and painted with the fixed-cell colour, because
            ' validarGrid3 derives it.
            For i = 0 To DataGridView_3.Rows.Count - 1
                With DataGridView_3.Rows(i)
                    .Cells(2).ReadOnly = True
                    .Cells(2).Style.BackColor = oColorCeldaFija
                    .Cells(2).Style.SelectionBackColor = oColorCeldaFija
                    .Cells(2).Style.SelectionForeColor = DataGridView_3.DefaultCellStyle.ForeColor
                End With
            Next
        End If

        'Tabla 4
        miTabla_4.Clear()
        ' Seasons exist only for 6 periods: three rows, one per season, with one Boolean per
        ' month.
        If laTarifaActual.nUMPER = 6 Then
            For i = 1 To 3
                oRow = miTabla_4.NewRow()

                oRow.Item("Temporada") = Choose(i, "Alta", "Media", "Baja")
                For j = 1 To 12
                    ' Column j holds month j, checked when aTempo(j) equals the season number; a
                    ' month with aTempo 0 shows no check in any row.
                    oRow.Item(j) = (laTarifaActual.aTempo(j) = i)
                Next j
                miTabla_4.Rows.Add(oRow)
                oRow = Nothing
            Next i
        End If

        'Tabla 5
        miTabla_5.Clear()
        ' Each layout yields one row per day type and period: 2 periods give 2 × 2 = 4 rows, 6
        ' periods give 4 × 6 = 24, and one period gives none.
        If laTarifaActual.nUMPER = 2 Then
            With laTarifaActual
                Dim clabe As Integer = 0
                For i = 1 To 2
                    For j = 1 To .nUMPER
                        clabe += 1
                        oRow = miTabla_5.NewRow()

                        oRow.Item("Tipo") = Choose(i, "Invierno", "Verano")
                        oRow.Item("Periodo") = "P" & j.ToString
                        For k = 1 To 24
                            ' Hour k is checked in the row of period j when aPer(day type i, hour
                            ' k) equals j, so each hour is checked in at most one period row.
                            oRow.Item(k.ToString) = (.aPer(i, k) = j)
                        Next k
                        miTabla_5.Rows.Add(oRow)
                        oRow = Nothing
                    Next j
                Next i
            End With

        ElseIf laTarifaActual.nUMPER = 3 Then
            Dim nTip As Integer
            ' Day types for 3 periods: both flags give 4 (working/holiday × winter/summer),
            ' neither gives 1, and exactly one gives 2, labelled by whichever flag is set.
            If laTarifaActual.bFestivos And laTarifaActual.bEstacion Then
                nTip = 4
            ElseIf laTarifaActual.bFestivos = False And laTarifaActual.bEstacion = False Then
                nTip = 1
            Else
                nTip = 2
            End If
            With laTarifaActual
                Dim clabe As Integer = 0
                For i = 1 To nTip
                    For j = 1 To 3
                        clabe += 1
                        oRow = miTabla_5.NewRow()
                        If nTip = 1 Then
                            oRow.Item("Tipo") = ""
                        ElseIf nTip = 4 Then
                            oRow.Item("Tipo") = Choose(i, "Laborables e invierno", "Laborables y verano", "Festivos e invierno", "Festivos y verano")
                        Else
                            If laTarifaActual.bFestivos Then
                                oRow.Item("Tipo") = Choose(i, "Laborables", "Festivos")
                            Else
                                oRow.Item("Tipo") = Choose(i, "Invierno", "Verano")
                            End If
                        End If
                        oRow.Item("Periodo") = "P" & j.ToString
                        For k = 1 To 24
                            oRow.Item(k.ToString) = (.aPer(i, k) = j)
                        Next k
                        miTabla_5.Rows.Add(oRow)
                        oRow = Nothing
                    Next j
                Next i
            End With
        ElseIf laTarifaActual.nUMPER = 6 Then
            With laTarifaActual
                Dim clabe As Integer = 0
                ' The 6-period layout always uses 4 day types, A to D.
                For i = 1 To 4
                    For j = 1 To 6
                        clabe += 1
                        oRow = miTabla_5.NewRow()

                        oRow.Item("Tipo") = Choose(i, "A", "B", "C", "D")
                        oRow.Item("Periodo") = "P" & j.ToString
                        For k = 1 To 24
                            oRow.Item(k.ToString) = (.aPer(i, k) = j)
                        Next k
                        miTabla_5.Rows.Add(oRow)
                        oRow = Nothing
                    Next j
                Next i
            End With
        End If

        ' Total counts the checked hours of each row and must be recomputed after the rows are
        ' rebuilt.
        Call validarGrid5()
        ' From here on, changes made by the user reach the handlers again.
        bMeMeto = True
        Return True
    End Function
    ''' <summary>
    ''' Fills the tables with fixed sample values instead of the tariff's data; it keeps the passed
    ''' reference itself rather than the result of clonaClase.
    ''' </summary>
    Private Function _meteDatos(ByVal laTarifa As clsTarifa) As Boolean
        Dim i As Integer, j As Integer
        Dim oRow As DataRow
        bMeMeto = False

        laTarifaActual = laTarifa
        'Tabla 1
        oRow = miTabla_1.NewRow()
        oRow.Item("Num") = 1
        oRow.Item("Nombre") = "2.0A"
        oRow.Item("Tension_1") = 0
        oRow.Item("Tension_2") = 1

        oRow.Item("Potencia_1") = 0
        oRow.Item("Potencia_2") = 10

        oRow.Item("Periodos") = 1
        oRow.Item("PotenciaPeriodos") = False
        oRow.Item("Reactiva") = False
        miTabla_1.Rows.Add(oRow)
        oRow = Nothing
        oRow = miTabla_1.NewRow()
        oRow.Item("Num") = 2
        oRow.Item("Nombre") = "2.1DHA"
        oRow.Item("Tension_1") = 0
        oRow.Item("Tension_2") = 1

        oRow.Item("Potencia_1") = 10
        oRow.Item("Potencia_2") = 15

        oRow.Item("Periodos") = 3
        oRow.Item("PotenciaPeriodos") = False
        oRow.Item("Reactiva") = False
        miTabla_1.Rows.Add(oRow)
        oRow = Nothing

        ' Rows 3 to 9 are placeholders named Tarifa_3 to Tarifa_9, all with 3 periods and both
        ' options set.
        For i = 3 To 9
            oRow = miTabla_1.NewRow()
            oRow.Item("Num") = i
            oRow.Item("Nombre") = "Tarifa_" & i.ToString
            oRow.Item("Tension_1") = 0
            oRow.Item("Tension_2") = 1

            oRow.Item("Potencia_1") = 10
            oRow.Item("Potencia_2") = 15

            oRow.Item("Periodos") = 3
            oRow.Item("PotenciaPeriodos") = True
            oRow.Item("Reactiva") = True
            miTabla_1.Rows.Add(oRow)
            oRow = Nothing
        Next i

        'Tabla 2
        For i = 1 To 12
            oRow = miTabla_2.NewRow()
            oRow.Item("Mes") = funTrasero.funDeclara.aMeses(i)
            oRow.Item("Potencia_1") = 38.043426
            oRow.Item("Energia_1") = 0.044027
            miTabla_2.Rows.Add(oRow)
            oRow = Nothing
        Next i


        'Tabla 3
        For i = 1 To 5
            oRow = miTabla_3.NewRow()
            oRow.Item("Num") = i
            oRow.Item("Desde") = 0.8
            oRow.Item("Hasta") = 0.85
            oRow.Item("BT") = 0.041554
            oRow.Item("AT") = 0.041554
            miTabla_3.Rows.Add(oRow)
            oRow = Nothing
        Next i

        'Tabla 4

        For i = 1 To 3
            oRow = miTabla_4.NewRow()

            oRow.Item("Temporada") = Choose(i, "Alta", "Media", "Baja")
            oRow.Item("En") = True
            oRow.Item("Fb") = False
            oRow.Item("Mr") = False
            oRow.Item("Ab") = False
            oRow.Item("My") = False
            oRow.Item("Jn") = True
            oRow.Item("Jl") = True
            oRow.Item("Ag") = True
            oRow.Item("Sp") = True
            oRow.Item("Oc") = False
            oRow.Item("Nv") = False
            oRow.Item("Dc") = True
            miTabla_4.Rows.Add(oRow)
            oRow = Nothing
        Next i

        'Tabla 5
        For i = 1 To 3
            oRow = miTabla_5.NewRow()

            oRow.Item("Tipo") = "Laborables"
            oRow.Item("Periodo") = "P" & i.ToString
            For j = 1 To 24
                ' Even hours are checked and odd ones are not, e.g. hour 2 True and hour 3 False.
                oRow.Item(j.ToString) = CBool(If((j Mod 2) = 0, 1, 0))
            Next j
            miTabla_5.Rows.Add(oRow)
            oRow = Nothing
        Next i
        For i = 1 To 3
            oRow = miTabla_5.NewRow()

            oRow.Item("Tipo") = "Festivos"
            oRow.Item("Periodo") = "P" & i.ToString
            For j = 1 To 24
                oRow.Item(j.ToString) = CBool(If((j Mod 2) = 0, 1, 0))
            Next j
            miTabla_5.Rows.Add(oRow)
            oRow = Nothing
        Next i
        bMeMeto = True
        Return True
    End Function
    ''' <summary>
    ''' Prints the form by drawing its image at the page's top-left corner.
    ''' </summary>
    Private Sub OnPrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        e.Graphics.DrawImage(FormToImagen(Me), 0, 0)
    End Sub
    ''' <summary>
    ''' Mirrors meteDatos: rows are read by position, so the table layout must be the one meteDatos
    ''' built for the current nUMPER and flags. Arrays are 1-based, leaving index 0 unused.
    ''' </summary>
    Private Function sacaDatosTablas() As Boolean
        Dim i As Integer, j As Integer, k As Integer
        Dim oRow As DataRow

        ' Both arrays are reallocated as 13 × 7 so indices 1..12 and 1..6 fit any period count;
        ' periods above nUMPER stay 0.
        laTarifaActual.aCostPot = New Double(12, 6) {}
        laTarifaActual.aCostEne = New Double(12, 6) {}
        For i = 1 To 12
            oRow = miTabla_2.Rows(i - 1)
            laTarifaActual.aCostPot(i, 1) = oRow.Item("Potencia_1")
            If laTarifaActual.bPotPorPer And laTarifaActual.nUMPER > 1 Then
                For j = 2 To laTarifaActual.nUMPER
                    laTarifaActual.aCostPot(i, j) = CDbl(oRow.Item("Potencia_" & j.ToString))
                Next j
            End If
            For j = 1 To laTarifaActual.nUMPER
                laTarifaActual.aCostEne(i, j) = CDbl(oRow.Item("Energia_" & j.ToString))
            Next j
        Next i

        Dim nn As Integer = miTabla_3.Rows.Count()
        ' One band per grid row, stored at 1..nn; with an empty table the array holds only the
        ' unused index 0.
        ReDim laTarifaActual.aCostRea(nn)
        For i = 1 To nn
            oRow = miTabla_3.Rows(i - 1)
            laTarifaActual.aCostRea(i).nDesde = oRow.Item("Desde")
            laTarifaActual.aCostRea(i).nHasta = CSng(oRow.Item("Hasta"))
            laTarifaActual.aCostRea(i).nDatoS = CSng(oRow.Item("Coste"))
        Next i


        ' A month checked in no season row keeps 0; if several rows check it, the last row wins,
        ' since later rows overwrite.
        ReDim laTarifaActual.aTempo(12)
        nn = miTabla_4.Rows.Count
        If nn > 0 Then
            For i = 1 To nn
                oRow = miTabla_4.Rows(i - 1)
                For j = 1 To 12
                    ' Column j is month j, as meteDatos filled it; column 0 is Temporada.
                    If oRow.Item(j) Then
                        laTarifaActual.aTempo(j) = i
                    End If
                Next j

            Next i
        End If

        ReDim laTarifaActual.aPer(4, 24)
        ' Rows come in groups of nUMPER, one group per day type: for 3 periods with one flag set,
        ' 6 rows give nn = 2, and row index 3 is day type 2, period 1.
        nn = miTabla_5.Rows.Count \ laTarifaActual.nUMPER
        j = 0
        For i = 1 To nn
            For k = 1 To laTarifaActual.nUMPER
                j += 1
                ' j runs over all rows in order, so the table order must match the group order
                ' built by meteDatos.
                oRow = miTabla_5.Rows(j - 1)
                For m = 1 To 24
                    If oRow.Item(m.ToString) Then
                        laTarifaActual.aPer(i, m) = k
                    End If
                Next m
            Next k
        Next i

        Return True
    End Function
    ''' <summary>
    ''' The editing text box must carry its owning grid in Tag; the grid's name gives the index that
    ''' decides the key filter.
    ''' </summary>
    Private Sub validar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim mifila As Integer, micolum As Integer
        Dim miTextBoxEditigo As DataGridViewTextBoxEditingControl = sender
        Dim otrGrid As DataGridView = miTextBoxEditigo.Tag
        Dim nUDG As Integer
        nUDG = getIndex(otrGrid.Name)
        mifila = otrGrid.CurrentCell.RowIndex
        micolum = otrGrid.CurrentCell.ColumnIndex
        ' Only the price grids 2 and 3 are limited to decimal-number keys.
        If nUDG = 2 Or nUDG = 3 Then
            e = funValidaTeclas.limitaTeclas(sender, e, funValidaTeclas.RestriccionTeclas.Solo_numeros_decimal, "")
        End If

    End Sub
    ''' <summary>
    ''' Makes the reactive bands contiguous: each row starts where the previous ended, its upper
    ''' limit is kept at least 0.01 above its start and at most 1, and the last limit is forced to
    ''' 1. Example: limits 0.5, 0.4, 0.9 become 0–0.5, 0.5–0.51, 0.51–1.
    ''' </summary>
    Private Sub validarGrid3()
        Dim i As Integer
        Dim fAcu0 As Single
        Dim fAcu1 As Single
        If DataGridView_3.Rows.Count > 0 Then
            fAcu0 = 0
            For i = 0 To DataGridView_3.Rows.Count - 1
                ' Reads the grid row but writes the table row of the same index, so the grid must
                ' show the rows unsorted.
                fAcu1 = fMin(1, fMax(CSng(DataGridView_3.Rows(i).Cells(2).Value), fAcu0 + 0.01F))
                miTabla_3.Rows(i).Item(0) = i + 1
                miTabla_3.Rows(i).Item(1) = fAcu0
                miTabla_3.Rows(i).Item(2) = fAcu1
                fAcu0 = fAcu1
            Next i
            ' The last band always ends at 1, whatever was entered.
            miTabla_3.Rows(DataGridView_3.Rows.Count - 1).Item(2) = 1
        End If
    End Sub
    ''' <summary>
    ''' Total holds the number of checked hours in each row, e.g. 12 for a row where every even hour
    ''' is checked.
    ''' </summary>
    Private Sub validarGrid5()
        Dim i As Integer, j As Integer, nn As Integer
        Dim oRow As DataRow
        Dim iCont As Integer

        nn = miTabla_5.Rows.Count
        For i = 0 To nn - 1
            oRow = miTabla_5.Rows(i)
            iCont = 0
            For j = 1 To 24
                If oRow.Item(j.ToString) Then
                    iCont += 1
                End If
            Next j
            oRow.BeginEdit()
            oRow.Item("Total") = iCont
            oRow.EndEdit()
        Next i
    End Sub

#End Region

#Region "Sucesos Formulario"
#End Region

#Region "Sucesos Botones"
    ''' <summary>
    ''' BAceptar_1 accepts the edit and BAceptar_0 cancels it; in both cases the form leaves edit
    ''' mode and the tariff list is usable again.
    ''' </summary>
    Private Sub BAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAceptar_0.Click, BAceptar_1.Click
        Dim miBoton As Button = sender

        Dim oTarifa As clsTarifa

        Dim bCorrecto As Boolean = True
        Dim iTipoBoton As Integer = getIndex(miBoton.Name)
        Dim nn As Integer = DataGridView_1.Rows.Count
        ' Row 0 is used when the list is empty or no row has been clicked yet.
        Dim nColu As Integer = If(nn > 0 AndAlso DataGridView_1.CurrentCell IsNot Nothing, DataGridView_1.CurrentCell.RowIndex, 0)

        If iTipoBoton = 1 Then
            bCorrecto = DaButi()

            ' And evaluates both sides, so sacaDatosTablas writes the tables into laTarifaActual
            ' even when DaButi returns False.
            If bCorrecto And sacaDatosTablas() Then
                If bSoyNueva Then
                    lasTarifas.addTarifa(laTarifaActual.clonaClase())
                    ' A new tariff is added last, so its row is the last index.
                    nColu = lasTarifas.count() - 1
                Else
                    oTarifa = laTarifaActual.clonaClase()
                    ' iDE is treated as the 1-based position in lasTarifas; the stored object is a
                    ' copy, so later edits of laTarifaActual do not reach it.
                    lasTarifas.sustituyeTarifa(laTarifaActual.iDE - 1, oTarifa)
                    nColu = DataGridView_1.CurrentCell.RowIndex
                End If
                bHayCambios = True
                Call meteDatos(lasTarifas)
            Else
                ' -1 means nothing is selected after a failed accept, yet the form still leaves
                ' edit mode below.
                nColu = -1
            End If
            ' Keeps the selection inside the list, e.g. row 5 with 4 rows becomes row 3.
            nColu = fMin(nColu, miTabla_1.Rows.Count - 1)

            If nColu >= 0 Then
                activaCelda(DataGridView_1, nColu, 0)
            End If
        Else 'es cancelar estoy en edición
            If nColu >= 0 Then
                activaCelda(DataGridView_1, nColu, 0)
            End If

        End If
        ' Growing and shrinking panTop by one pixel leaves its height unchanged but makes it lay
        ' out again.
        panTop.Height += 1 : panTop.Height -= 1
        picAceptar.Visible = False
        panTopRig.Enabled = False
        panCen.Enabled = False
        panTopTop.Enabled = True
        DataGridView_1.Enabled = True
        panMordor.Enabled = True
        cmdTl_1.Enabled = True : cmdTl_2.Enabled = True : cmdTl_3.Enabled = True
        bEnEdicion = False
        ' A change made during the edit, including a new tariff later cancelled, marks the whole
        ' set as changed.
        If bTarifaModificada Then
            bHayCambios = True
        End If
        bTarifaModificada = False
    End Sub
    ''' <summary>
    ''' Buttons 1 to 3 enter edit mode (new, edit, duplicate) and button 4 deletes the selected
    ''' tariff after confirmation.
    ''' </summary>
    Private Sub btnAccion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccion_3.Click, btnAccion_2.Click, btnAccion_1.Click, btnAccion_4.Click

        Dim miBoton As Button = sender
        Dim iTipoBoton As Integer = getIndex(miBoton.Name)


        Dim oMsg As DialogResult
        Dim oTarifa As clsTarifa
        Dim nn As Integer = DataGridView_1.Rows.Count
        Dim nColu As Integer = If(nn > 0 AndAlso DataGridView_1.CurrentCell IsNot Nothing, DataGridView_1.CurrentCell.RowIndex, 0)
        Select Case iTipoBoton
            Case 1, 2, 3
                ' New and duplicate both create a tariff; edit works on the tariff already loaded.
                bSoyNueva = (iTipoBoton = 1 Or iTipoBoton = 3)
                picAceptar.Visible = True
                panTopRig.Enabled = True
                panCen.Enabled = True
                panTopTop.Enabled = False
                DataGridView_1.Enabled = False
                panMordor.Enabled = False
                cmdTl_1.Enabled = False : cmdTl_2.Enabled = False : cmdTl_3.Enabled = False
                bEnEdicion = True
                bTarifaModificada = False

                If bSoyNueva Then
                    ' The new ID follows the highest used one: with ultimoID 7 the tariff gets 8
                    ' and, when new, a name ending in _8.
                    nColu = lasTarifas.ultimoID() + 1
                    If iTipoBoton = 1 Then
                        Dim oTarifa1 As New clsTarifa(lasTarifas)
                        oTarifa1.iDE = nColu
                        oTarifa1.Nombre = APLI_IXSAVEL_ITEM_TARIFA & "_" & nColu.ToString
                        oTarifa = oTarifa1
                    Else
                        oTarifa = laTarifaActual.clonaClase
                        oTarifa.iDE = nColu
                        oTarifa.Nombre = oTarifa.Nombre & " (bis)"
                    End If
                    Call meteDatos(oTarifa)
                    ' Set after meteDatos so the new tariff counts as a change.
                    bTarifaModificada = True
                End If

            Case 4

                ' Index 0 is also the value used when nothing is selected, so the first row is
                ' never deleted here.
                If nColu > 0 Then
                    oMsg = MessageBox.Show(APLI_GENE_ITEM_BORRAR & " " & laTarifaActual.Nombre, APLI_GENE_ITEM_CONFIRMAR, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If oMsg = Windows.Forms.DialogResult.Yes Then
                        ' Row and collection entry are removed at the same index, so both lists
                        ' must stay in the same order.
                        miTabla_1.Rows.RemoveAt(nColu)
                        lasTarifas.removeTarifa(nColu)
                        bHayCambios = True
                        Call meteDatos(lasTarifas)
                        nColu = fMin(nColu, miTabla_1.Rows.Count - 1)
                        If nColu >= 0 Then
                            activaCelda(DataGridView_1, nColu, 0)
                        End If

                        bHayCambios = True
                    End If
                End If
        End Select
    End Sub
    ''' <summary>
    ''' The holiday dialog gets the collection; on OK the form takes the returned collection and
    ''' shows its year.
    ''' </summary>
    Private Sub btnCalendario_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCalendario.Click

        Dim frm As New frmFestivos(Me.lasTarifas)

        If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            lasTarifas = frm.Tarifas
            Me.NumericUpDown_1.Value = lasTarifas.Año

            bHayCambios = True
        End If
        frm.Close()
        frm.Dispose()

    End Sub
    ''' <summary>
    ''' Fills every month of the chosen column of table 2 with one value; e.g. 0.1234567 is stored
    ''' as 0.123457.
    ''' </summary>
    Private Sub btnTextoSi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTextoSi.Click
        ' Non-numeric text becomes 0. The value is read as Double before rounding to 6
        ' decimals.
        Dim nValor As Double = Math.Round(If(IsNumeric(txtTexto.Text), CDbl(txtTexto.Text), 0), 6)
        Dim i As Integer
        ' nColuSel 0 means no column is chosen, which also keeps the Mes column from being
        ' overwritten.
        If nColuSel > 0 Then
            For i = 0 To miTabla_2.Rows.Count - 1
                miTabla_2.Rows(i).Item(nColuSel) = nValor
            Next i
            bTarifaModificada = True
        End If
        panTexto.Visible = False
        ' Resetting to 0 makes a later click without a new column choice do nothing.
        nColuSel = 0
    End Sub
#End Region

#Region "Sucesos CHK"
    ''' <summary>
    ''' Each box updates one flag of laTarifaActual and then rebuilds all tables, since the flags
    ''' change their columns and rows.
    ''' </summary>
    Private Sub chkDatos_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDatos_2.CheckedChanged, chkDatos_1.CheckedChanged, chkDatos_4.CheckedChanged, chkDatos_3.CheckedChanged
        Dim miCheck As CheckBox = sender
        Dim nUDG As Integer = getIndex(miCheck.Name)

        If bMeMeto Then
            Select Case nUDG
                Case 1
                    laTarifaActual.bPotPorPer = miCheck.Checked
                Case 2
                    laTarifaActual.bReactiva = miCheck.Checked
                Case 3
                    laTarifaActual.bFestivos = miCheck.Checked
                Case 4
                    laTarifaActual.bEstacion = miCheck.Checked
            End Select

            ' The rebuild fills the grids from laTarifaActual, so values typed into them since the
            ' last load are replaced.
            Call meteDatos(laTarifaActual)
            bTarifaModificada = True
        End If
    End Sub
#End Region

#Region "Sucesos Combo"
    ''' <summary>
    ''' Changing the period count resets the options that the new count cannot use before the tables
    ''' are rebuilt.
    ''' </summary>
    Private Sub cmbDatos_1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDatos_1.SelectedIndexChanged
        If bMeMeto Then
            Dim nn As Integer = cmbDatos_1.SelectedIndex
            ' Inverse of the mapping in meteDatos: item 3 means 6 periods, any other item means
            ' its index plus 1.
            nn = If(nn = 3, 6, nn + 1)

            laTarifaActual.nUMPER = nn
            ' With one period, per-period power has no meaning; any count other than 3 drops
            ' holidays and seasons.
            If laTarifaActual.nUMPER = 1 Then
                laTarifaActual.bPotPorPer = False
            End If
            If laTarifaActual.nUMPER <> 3 Then
                laTarifaActual.bFestivos = False
                laTarifaActual.bEstacion = False
            End If

            Call meteDatos(laTarifaActual)
            bTarifaModificada = True
        End If
    End Sub
#End Region

#Region "Sucesos Tabla"
#End Region

End Class
