''' <summary>
''' Dialog that estimates the reserve for one level by linear interpolation in the parent form's
''' table. Pressing Button2 stores the chosen column name in padre.colpiezo, then scans the first
''' table of padre.midataset for the nearest row at or below the level from NumericUpDown1 and the
''' nearest row above it, and reads their Reserva_hm³ values. When no row lies above, it
''' extrapolates from the lower row and the next row beneath it, and the result is shown in a
''' message box. Button3 clears padre.colpiezo and disposes the dialog.
''' </summary>
Public Class EstimacionDirectaForm

    Public padre As frmUsoCurvaLlenado

    Public Sub New(ByVal mpadre As frmUsoCurvaLlenado)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        padre = mpadre

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        If ComboBox1.SelectedItem Is Nothing Then
            Exit Sub
        End If

        padre.colpiezo = ComboBox1.SelectedItem.ToString

        Dim cota As Single = CSng(NumericUpDown1.Value)

        'buscamos la columna
        Dim cotamenorync As Single
        Dim cotamenor As Single = Single.MinValue
        Dim cotamayorync As Single
        Dim cotamayor As Single = Single.MaxValue
        Dim reservaMenor As Single = Single.MinValue

        Dim filasuperior As Data.DataRow = Nothing
        Dim filainferior As Data.DataRow = Nothing
        Dim filaylanual As Data.DataRow = Nothing

        For Each fila As Data.DataRow In padre.midataset.Tables(0).Rows
            ' Rows whose column value cannot be converted to Single throw inside CSng and are
            ' skipped by the empty Catch.
            Try
                If CSng(fila(padre.colpiezo)) <= cota And CSng(fila(padre.colpiezo)) >= cotamenor Then
                    filainferior = fila
                    cotamenor = CSng(fila(padre.colpiezo))
                End If
            Catch ex As Exception

            End Try
            Try
                If CSng(fila(padre.colpiezo)) > cota And CSng(fila(padre.colpiezo)) < cotamayor Then
                    filasuperior = fila
                    cotamayor = CSng(fila(padre.colpiezo))
                End If
            Catch ex As Exception

            End Try

        Next

        ' This loop finds the row just below filainferior; if filainferior is Nothing, the CSng on
        ' it throws each time, so filaylanual stays Nothing.
        For Each fila As Data.DataRow In padre.midataset.Tables(0).Rows
            Try
                If CSng(filainferior(padre.colpiezo)) > CSng(fila(padre.colpiezo)) And CSng(fila(padre.colpiezo)) > reservaMenor Then
                    filaylanual = fila
                    reservaMenor = CSng(fila(padre.colpiezo))
                End If
            Catch ex As Exception

            End Try

        Next

        Dim resultado As Single = 0
        If filainferior Is Nothing Then MessageBox.Show("0 hm³", "El resultado obtenido", MessageBoxButtons.OK, MessageBoxIcon.Asterisk) : Exit Sub

        Dim reservaInicio As Single = CSng(filainferior("Reserva_hm³"))

        cotamenorync = cotamenor

        Dim reservafin As Single
        Try
            If filasuperior IsNot Nothing Then reservafin = CSng(filasuperior("Reserva_hm³"))
        Catch ex As Exception
            MessageBox.Show("La reserva de la fila superior no es un número válido", "El resultado obtenido", MessageBoxButtons.OK, MessageBoxIcon.Exclamation) : Exit Sub
        End Try


        cotamayorync = cotamayor


        If filasuperior IsNot Nothing Then

            ' For example, level 105 between rows at 100 (reserve 10) and 110 (reserve 20) gives
            ' 10 + 5*10/10 = 15.
            resultado = reservaInicio + (cota - cotamenorync) * (reservafin - reservaInicio) / (cotamayorync - cotamenorync)

        Else

            If filaylanual Is Nothing Then MessageBox.Show("No hay datos suficientes para extrapolar", "El resultado obtenido", MessageBoxButtons.OK, MessageBoxIcon.Exclamation) : Exit Sub
            Dim a As Single = CSng(filaylanual("Reserva_hm³"))
            ' reservaMenor holds that row's column value, not a reserve. Rows at 90 (reserve 5)
            ' and 100 (reserve 10) with level 105 give 5 + 15*5/10 = 12.5.
            resultado = a + (cota - reservaMenor) * (reservaInicio - a) / (cotamenorync - reservaMenor)

        End If
        MessageBox.Show(resultado.ToString + " hm³", "El resultado obtenido", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        padre.colpiezo = Nothing
        Me.Dispose()
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

    End Sub
End Class
