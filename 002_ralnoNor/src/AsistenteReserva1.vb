Imports brimeTec

''' <summary>
''' Reserve of an aquifer from its piezometric points: the points (x, y, water-table height) are
''' kriged on a grid over the aquifer outline, and the grid goes to Estima_Reserva with the
''' aquifer's levels and storage coefficients. Method 1 splits the saturated column at the roof
''' level (ss above, sy below); method 2 uses sy alone. Volumes are shown in hm³.
''' </summary>
Public Class AsistenteReserva1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The piezometric points; btnCalcular needs at least two of them before kriging.
    ''' </summary>
    Private ReadOnly lapuntos As Points3D
    Private ReadOnly limitepoli As clsShapePoligono
    ''' <summary>
    ''' Holds the grid from the latest Calcular; each new calculation replaces it.
    ''' </summary>
    Private mallaPiezo As clsMallaSingle

    Private WithEvents cmbMetodo As New ComboBox
    Private WithEvents btnCalcular As New Button
    Private WithEvents btnCerrar As New Button
    Private ReadOnly numPaso As NumericUpDown, numPm As NumericUpDown, numPt As NumericUpDown
    Private ReadOnly numSs As NumericUpDown, numSy As NumericUpDown, numNpl As NumericUpDown
    Private ReadOnly txtResultado As New TextBox

    Public Sub New(ByVal puntos As Points3D, ByVal limite As clsShapePoligono)
        Me.lapuntos = puntos
        Me.limitepoli = limite
        Me.Text = "Asistente de reservas"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.ClientSize = New Size(420, 400)

        Dim y As Integer = 12
        AddLabel("Método", y) : cmbMetodo.SetBounds(200, y, 200, 21)
        cmbMetodo.DropDownStyle = ComboBoxStyle.DropDownList
        cmbMetodo.Items.AddRange(New Object() {"1 - Confinado y libre (ss, sy)", "2 - Libre (sy)"})
        ' Setting the index here fires SelectedIndexChanged before the numeric boxes exist, so
        ' ActualizaMetodo returns early; the constructor calls it again at its end.
        cmbMetodo.SelectedIndex = 1
        Controls.Add(cmbMetodo) : y += 30
        ' The step is a whole number of metres from 10 to 10000, 250 by default; it is both the
        ' cell width and the cell height of the grid.
        numPaso = AddNumero("Paso de la malla (m)", y, 10, 10000, 250, 0) : y += 30
        numPm = AddNumero("Cota del muro (msnm)", y, -10000, 10000, 0, 2) : y += 30
        numPt = AddNumero("Cota del techo (msnm)", y, -10000, 10000, 0, 2) : y += 30
        numSs = AddNumero("Coef. almacenamiento (ss)", y, 0, 1, 0.001D, 5) : y += 30
        numSy = AddNumero("Porosidad eficaz (sy)", y, 0, 1, 0.05D, 5) : y += 30
        numNpl = AddNumero("Nivel límite de explotación (msnm)", y, -10000, 10000, 0, 2) : y += 34

        btnCalcular.Text = "Calcular" : btnCalcular.SetBounds(200, y, 95, 25) : Controls.Add(btnCalcular)
        btnCerrar.Text = "Cerrar" : btnCerrar.SetBounds(305, y, 95, 25) : Controls.Add(btnCerrar) : y += 34
        txtResultado.Multiline = True : txtResultado.ReadOnly = True
        ' The result box takes the height left below the buttons: 400 minus the current y minus a
        ' 12-pixel margin.
        txtResultado.SetBounds(12, y, 388, 400 - y - 12) : Controls.Add(txtResultado)
        ActualizaMetodo()
    End Sub

    Private Sub AddLabel(ByVal sTexto As String, ByVal y As Integer)
        Dim lbl As New Label With {.Text = sTexto, .AutoSize = False}
        lbl.SetBounds(12, y + 3, 185, 18)
        Controls.Add(lbl)
    End Sub

    Private Function AddNumero(ByVal sTexto As String, ByVal y As Integer, ByVal nMin As Decimal, ByVal nMax As Decimal, ByVal nValor As Decimal, ByVal nDecimales As Integer) As NumericUpDown
        AddLabel(sTexto, y)
        Dim num As New NumericUpDown With {.Minimum = nMin, .Maximum = nMax, .DecimalPlaces = nDecimales, .Value = nValor}
        ' The increment is one unit in the last shown decimal: 2 decimals give 0.01, 5 give
        ' 0.00001, 0 give 1.
        num.Increment = CDec(10 ^ -nDecimales)
        num.SetBounds(200, y, 200, 20)
        Controls.Add(num)
        Return num
    End Function

    Private Sub ActualizaMetodo() Handles cmbMetodo.SelectedIndexChanged
        If numPt Is Nothing Then Exit Sub
        ' Only method 1 passes the roof level and ss to Estima_Reserva, so both boxes are disabled
        ' for method 2.
        numPt.Enabled = cmbMetodo.SelectedIndex = 0
        numSs.Enabled = cmbMetodo.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Grid over the outline's box with the given step: 1 on cells whose centre lies inside the
    ''' outline, 0 elsewhere (kriggin estimates only the cells marked 1 or 2).
    ''' </summary>
    Friend Function mallaAcuifero(ByVal nPaso As Integer) As clsMallaSingle
        ' The grid spans the outline's bounding box and starts at 0 everywhere, so only the cells
        ' marked inside below are estimated.
        Dim laMalla As New clsMallaSingle(CSng(limitepoli.xMin), CSng(limitepoli.yMin), CSng(limitepoli.xMax), CSng(limitepoli.yMax), nPaso, nPaso, 0, True)
        For i = 1 To laMalla.Filas
            For j = 1 To laMalla.Colus
                ' Rows go with Y_UTM and columns with X_UTM, both counted from 1; each cell's
                ' centre is tested against the aquifer outline.
                If funTopoPlus.puntoDentro(laMalla.X_UTM(j), laMalla.Y_UTM(i), limitepoli) Then laMalla.valor(i, j) = 1
            Next
        Next
        Return laMalla
    End Function

    ''' <summary>Kriges the piezometric points over the aquifer; cells outside hold -9999.</summary>
    Friend Function krigea(ByVal nPaso As Integer) As clsMallaSingle
        ' calcula_raster has to run before rasterz is read, because it is the call that produces
        ' the kriged grid.
        Dim elKrig As New kriggin(lapuntos, mallaAcuifero(nPaso))
        elKrig.calcula_raster()
        Return elKrig.rasterz
    End Function

    Private Sub btnCalcular_Click(sender As Object, e As EventArgs) Handles btnCalcular.Click
        ' With fewer than two points the user gets a warning and nothing is computed, and the
        ' previous result stays.
        If lapuntos Is Nothing OrElse lapuntos.numelementos < 2 Then
            MessageBox.Show("Se necesitan al menos dos puntos piezométricos en el periodo elegido.", "Sin datos", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' The cursor in use is saved so that the Finally block puts it back after success or
        ' failure.
        Dim puntero As Cursor = Cursor.Current
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim nPaso As Integer = CInt(numPaso.Value)
            mallaPiezo = krigea(nPaso)
            Dim nSuper, nEspesor, nSuperUtil As Single
            Dim nTotal, nUtil As Single
            ' The exploitation limit does not go below the aquifer floor: the useful reserve is
            ' part of the total.
            Dim nLimite As Decimal = Math.Max(numNpl.Value, numPm.Value)
            ' Method 1 gets the floor, the roof, ss and sy for the total and the roof, the limit,
            ' ss and sy for the useful part; method 2 gets only the floor or limit and sy; nSuper
            ' and nEspesor go to the total call and are shown below.
            If cmbMetodo.SelectedIndex = 0 Then
                nTotal = Estima_Reserva.reservatotal1(mallaPiezo, nPaso, numPm.Value, numPt.Value, numSs.Value, numSy.Value, nSuper, nEspesor)
                nUtil = Estima_Reserva.reservautil1(mallaPiezo, nPaso, numPt.Value, nLimite, numSs.Value, numSy.Value, nSuperUtil)
            Else
                nTotal = Estima_Reserva.reservatotal2(mallaPiezo, nPaso, numPm.Value, numSy.Value, nSuper, nEspesor)
                nUtil = Estima_Reserva.reservautil2(mallaPiezo, nPaso, nLimite, numSy.Value, nSuperUtil)
            End If
            ' Area and volume are divided by 1,000,000, from m² to km² and from m³ to hm³:
            ' 2,500,000 m³ is shown as 2.5 hm³.
            txtResultado.Text = "Puntos piezométricos: " & lapuntos.numelementos & vbCrLf &
                                "Superficie: " & Math.Round(nSuper / 1000000, 2) & " km²" & vbCrLf &
                                "Espesor saturado medio: " & Math.Round(nEspesor, 2) & " m" & vbCrLf &
                                "Reserva total: " & Math.Round(nTotal / 1000000, 3) & " hm³" & vbCrLf &
                                "Reserva útil: " & Math.Round(nUtil / 1000000, 3) & " hm³"
        Catch ex As Exception
            ' Any error while kriging or estimating is shown as a message instead of ending the
            ' program.
            MessageBox.Show("No se ha podido calcular la reserva: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor.Current = puntero
        End Try
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

End Class
