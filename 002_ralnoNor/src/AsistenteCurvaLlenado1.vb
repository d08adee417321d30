Imports brimeTec

''' <summary>
''' First step of the filling-curve wizard for an aquifer: shows the aquifer, its period and
''' area, and lets the user pick how the curve (reserve against level) is made. "Siguiente" opens
''' the chosen step with the same arguments (ReservaAnaliticaForm comes back here with "Atrás").
''' </summary>
Public Class AsistenteCurvaLlenado1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These values are kept only to pass on to the next step; the manual path passes on only
    ''' C_acu.
    ''' </summary>
    Private ReadOnly codigoacu As String
    Private ReadOnly fechainicial, fechafinal As Date
    Private ReadOnly limitepoli As clsShapePoligono
    Private ReadOnly C_acu As funDeclara.codigoConNombre

    Private ReadOnly lblInfo As New Label
    Private ReadOnly optAnalitica As New RadioButton
    Private ReadOnly optManual As New RadioButton
    Private WithEvents btnSiguiente As New Button
    Private WithEvents btnCerrar As New Button

    Public Sub New(ByVal codacu As String, ByVal fechaini As Date, ByVal fechafin As Date, ByVal limitepoli As clsShapePoligono, ByVal mi_acu As funDeclara.codigoConNombre)
        Me.codigoacu = codacu
        Me.fechainicial = fechaini
        Me.fechafinal = fechafin
        Me.limitepoli = limitepoli
        Me.C_acu = mi_acu

        Me.Text = "Asistente Curva de Llenado para el acuífero " & mi_acu.codigo & " - " & mi_acu.nombre
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.ClientSize = New Size(420, 210)

        lblInfo.SetBounds(12, 12, 396, 60)
        ' The area is divided by 10000, rounded, then divided by 100, which gives km² with two
        ' decimals: 12,345,678 m² gives 1234.5678, then 1235, then 12.35 km².
        lblInfo.Text = "Periodo: " & fechaini.ToShortDateString & " - " & fechafin.ToShortDateString & vbCrLf &
                       "Área del acuífero: " & ((Math.Round(limitepoli.Area() / 10000)) / 100).ToString & " km²." & vbCrLf &
                       "Elija cómo obtener la curva de llenado:"
        optAnalitica.Text = "Analítica, a partir de las características del acuífero"
        ' Checking the analytic option at the start means one option is always selected when
        ' Siguiente is pressed.
        optAnalitica.SetBounds(24, 80, 380, 22) : optAnalitica.Checked = True
        optManual.Text = "Tabla de reserva y cota introducida a mano"
        optManual.SetBounds(24, 106, 380, 22)
        btnSiguiente.Text = "Siguiente" : btnSiguiente.SetBounds(210, 170, 95, 25)
        btnCerrar.Text = "Cerrar" : btnCerrar.SetBounds(313, 170, 95, 25)
        Controls.AddRange(New Control() {lblInfo, optAnalitica, optManual, btnSiguiente, btnCerrar})
    End Sub

    ''' <summary>The form the chosen option leads to.</summary>
    Friend Function siguientePaso() As Form
        If optAnalitica.Checked Then
            Return New ReservaAnaliticaForm(codigoacu, fechainicial, fechafinal, limitepoli, C_acu)
        End If
        ' The manual path starts with an empty two-column table of Single values, reserve in hm³
        ' and level in metres above sea level, for the next form to fill.
        Dim tabla As New DataTable("latabla")
        tabla.Columns.Add("Reserva(hm³)", GetType(Single))
        tabla.Columns.Add("Cota(msnm)", GetType(Single))
        Return New TablaCurvaLlenadoManualForm(C_acu, tabla)
    End Function

    Private Sub btnSiguiente_Click(sender As Object, e As EventArgs) Handles btnSiguiente.Click
        ' The next form is shown modeless and this wizard is then disposed, so the next form
        ' carries on alone with the values it was given.
        siguientePaso().Show()
        Me.Dispose()
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Dispose()
    End Sub

End Class
