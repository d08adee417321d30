' Estimates exploitable reserves between two values entered on a form opened over a
' frmUsoCurvaLlenado. Each value is turned into a level with a + b * x ^ n, using a, b and n read
' from the parent's text boxes. That level is looked up in the parent's first data table, in the
' column picked in ComboBox1 and stored in padre.colpiezo. It is then converted into a Reserva_hm³
' volume by straight-line interpolation between neighbouring rows, and the second volume is
' subtracted from the first. Choosing a column also presets the second value from that column's
' minimum.
Imports braraZo

Public Class EstimacionIndirectaForm
    ''' <summary>
    ''' Parent form that supplies the coefficient text boxes, the dataset and the selected column
    ''' name; set once by the constructor.
    ''' </summary>
    Public padre As frmUsoCurvaLlenado
    Public Sub New(ByVal mpadre As frmUsoCurvaLlenado)
        InitializeComponent()
        padre = mpadre
    End Sub

    ''' <summary>
    ''' Both values follow the same path: level from the formula, bracketing rows in the table, then
    ''' an interpolated volume. The two searches share each loop, so the table is scanned three
    ''' times in all.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If ComboBox1.SelectedItem Is Nothing Then Exit Sub
        padre.colpiezo = ComboBox1.SelectedItem.ToString()
        Dim a As Single
        Dim b As Single

        Dim colu As Single = NumericUpDown1.Value
        Dim colu2 As Single = NumericUpDown2.Value

        'cota
        Dim cota1 As Single
        Dim cota2 As Single
        Dim cota3 As Single
        Dim cota4 As Single

        Dim n As Single
        Dim colpiezotemp As Single
        Try
            ' The Single assignments convert the text implicitly, so any text that is not a number
            ' lands in the Catch.
            a = padre.TextBoxa.Text
            b = padre.TextBoxb.Text
            n = padre.TextBoxn.Text
        Catch ex As Exception
            MessageBox.Show("No es posible realizar la estimación." + vbLf + "Los parametros A B ó n son incorrectos.", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Dispose()
        End Try
        'colpiezotemp es el piezometro correspondiente
        colpiezotemp = a + b * colu ^ n

        'colpiezotemp2 es el piezometro correspondiente
        Dim colpiezotemp2 As Single = a + b * colu2 ^ n

        ' Lowest level in the selected column; rows whose cell cannot be converted to Single are
        ' skipped by the empty Catch. It is used later to give zero volume for any level below the
        ' table.
        Dim piezodata As Single = Single.MaxValue
        For Each row As DataRow In padre.midataset.Tables(0).Rows
            Try
                If CSng(row.Item(padre.colpiezo)) < piezodata Then
                    piezodata = row.Item(padre.colpiezo)
                End If
            Catch ex As Exception

            End Try
        Next
        Dim posterior As Single = Single.MinValue
        Dim antierior As Single = Single.MinValue
        Dim posteriormin As Single = Single.MaxValue

        'Aqui se buscan los valores de piezometro anteriores y posteriores
        Dim reg2 As DataRow = Nothing
        Dim reg As DataRow = Nothing
        Dim regp As DataRow = Nothing
        Dim regant As DataRow = Nothing

        Dim reg2p As DataRow = Nothing
        Dim reg2ant As DataRow = Nothing
        Dim posterior2 As Single = Single.MinValue
        Dim posteriormin2 As Single = Single.MaxValue
        Dim antierior2 As Single = Single.MinValue
        ' First pass: reg and reg2 get the row with the highest level not above each target, regp
        ' and reg2p the row with the lowest level strictly above it. Because of >=, the later of
        ' two equal levels wins for reg, while < keeps the first for regp. Example with levels
        ' 100, 110, 120 and target 115: reg is 110, regp is 120.
        For Each row As DataRow In padre.midataset.Tables(0).Rows
            Try
                'Si la cota del piezometro es menor del piezometro introducido y mayor que todas las que vas to
                'se coge
                If CSng(row.Item(padre.colpiezo)) <= colpiezotemp And CSng(row.Item(padre.colpiezo)) >= posterior Then
                    reg = row
                    posterior = row.Item(padre.colpiezo)
                End If
                If CSng(row.Item(padre.colpiezo)) <= colpiezotemp2 And CSng(row.Item(padre.colpiezo)) >= posterior2 Then
                    reg2 = row
                    posterior2 = row.Item(padre.colpiezo)
                End If
            Catch ex As Exception

            End Try

            Try
                'Si la cota del piezometro es mayor del piezometro introducido y menor que todas las que vas to
                'se coge
                If CSng(row.Item(padre.colpiezo)) > colpiezotemp And CSng(row.Item(padre.colpiezo)) < posteriormin Then
                    regp = row
                    posteriormin = row.Item(padre.colpiezo)
                End If
                If CSng(row.Item(padre.colpiezo)) > colpiezotemp2 And CSng(row.Item(padre.colpiezo)) < posteriormin2 Then
                    reg2p = row
                    posteriormin2 = row.Item(padre.colpiezo)
                End If
            Catch ex As Exception

            End Try
        Next
        ' Second pass finds the row just below reg and reg2, needed only for extrapolation when no
        ' row lies above the target. If reg is Nothing, its Item call throws on every row and the
        ' Catch leaves regant as Nothing.
        For Each row As DataRow In padre.midataset.Tables(0).Rows
            Try
                If CSng(reg.Item(padre.colpiezo)) > CSng(row.Item(padre.colpiezo)) And CSng(row.Item(padre.colpiezo)) > antierior Then
                    regant = row
                    antierior = row.Item(padre.colpiezo)
                End If
                If CSng(reg2.Item(padre.colpiezo)) > CSng(row.Item(padre.colpiezo)) And CSng(row.Item(padre.colpiezo)) > antierior2 Then
                    reg2ant = row
                    antierior2 = row.Item(padre.colpiezo)
                End If
            Catch ex As Exception

            End Try

        Next


        ' pasar al volumen
        Dim f As Single = 0
        Dim f2 As Single = 0

        ' Assigning Nothing to a Single gives 0, so a volume whose row was not found stays 0 when
        ' its Try fails.
        Dim res1 As Single = Nothing
        Dim res2 As Single = Nothing
        Dim res3 As Single = Nothing
        Dim res4 As Single = Nothing
        Dim res5 As Single = Nothing
        Dim res6 As Single = Nothing

        Try
            res1 = reg.Item("Reserva_hm³")
        Catch ex As Exception
        End Try
        Try
            cota1 = posterior
        Catch ex As Exception
        End Try

        Try
            res2 = regp.Item("Reserva_hm³")
        Catch ex As Exception
        End Try
        Try
            cota3 = posteriormin
        Catch ex As Exception
        End Try

        Try
            res4 = regant.Item("Reserva_hm³")
        Catch ex As Exception
        End Try

        Try
            res3 = reg2.Item("Reserva_hm³")
        Catch ex As Exception
        End Try
        Try
            cota2 = posterior2
        Catch ex As Exception
        End Try

        Try
            res5 = reg2p.Item("Reserva_hm³")
        Catch ex As Exception
        End Try
        Try
            cota4 = posteriormin2
        Catch ex As Exception
        End Try

        Try
            res6 = reg2ant.Item("Reserva_hm³")
        Catch ex As Exception
        End Try


        'Linea de tendencia
        If regp IsNot Nothing Then
            'si piezotemp1 es menor que el mínimo
            If colpiezotemp < piezodata Then
                ' Below the lowest tabulated level the volume is taken as zero.
                f = 0
            Else
                ' Interpolates between the bracketing rows: with levels 110 and 120 holding 20 and
                ' 40 hm³, a target of 115 gives 20 + 5 * 20 / 10 = 30.
                f = res1 + ((colpiezotemp - cota1) * (res2 - res1)) / (cota3 - cota1)
            End If
        Else
            'si piezotemp1 es menor que el mínimo
            If colpiezotemp < piezodata Then
                f = 0
            Else
                ' No row lies above the target, so the line through regant and reg is extended
                ' past reg; with regant 100 at 10 hm³, reg 110 at 20 hm³ and target 115, f = 10 +
                ' 15 * 10 / 10 = 25.
                f = res4 + ((colpiezotemp - antierior) * (res1 - res4)) / (cota1 - antierior)
            End If
        End If

        ' The second value repeats the same choice between interpolation and extrapolation, using
        ' the reg2 rows.
        If reg2p IsNot Nothing Then
            'si piezotemp2 es menor que el mínimo
            If colpiezotemp2 < piezodata Then
                f2 = 0
            Else
                f2 = res3 + ((colpiezotemp2 - cota2) * (res5 - res3)) / (cota4 - cota2)
            End If
        Else
            'si piezotemp2 es menor que el mínimo
            If colpiezotemp2 < piezodata Then
                f2 = 0
            Else
                f2 = res6 + ((colpiezotemp2 - antierior2) * (res3 - res6)) / (cota2 - antierior2)
            End If
        End If

        'Resto ambos y hombre ya está
        Dim estimado As Single = 0

        ' A negative difference between the two volumes is clamped to 0 before display.
        estimado = f - f2
        If estimado < 0 Then estimado = 0
        'Resultado
        Dim textotok As String = estimado.ToString + " hm³"
        MessageBox.Show(textotok, "Las reservas explotables obtenidas son:", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    ''' <summary>
    ''' Cancel clears the column chosen on the parent before closing this form.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        padre.colpiezo = Nothing
        Me.Dispose()

    End Sub

    ''' <summary>
    ''' Choosing a column presets NumericUpDown2 with a + b * minimum ^ n, where minimum is the
    ''' lowest convertible level in that column, found the same way as in Button2_Click.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If ComboBox1.SelectedItem Is Nothing Then Exit Sub
        padre.colpiezo = ComboBox1.SelectedItem.ToString()
        Dim a As Single
        Dim b As Single
        Dim n As Single
        Try
            a = padre.TextBoxa.Text
            b = padre.TextBoxb.Text
            n = padre.TextBoxn.Text
        Catch ex As Exception
            MessageBox.Show("No es posible realizar la estimación." + vbLf + "Los parametros A B ó n son incorrectos.", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Dispose()
        End Try
        Dim piezodata As Single = Single.MaxValue
        For Each row As DataRow In padre.midataset.Tables(0).Rows
            Try
                If CSng(row.Item(padre.colpiezo)) < piezodata Then
                    piezodata = row.Item(padre.colpiezo)
                End If
            Catch ex As Exception

            End Try
        Next
        Dim res6 As Single = a + b * piezodata ^ n
        NumericUpDown2.Value = res6
    End Sub
End Class
