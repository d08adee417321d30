Imports System.Drawing
Imports System.Windows.Forms
Imports ralnoNor

Public Class Issue26Tests
    ' The kriged reserve wizard with the aquifer floor at 50 m and the exploitation limit left at
    ' 0 (method 2, sy): Calcular gives a useful reserve no larger than the total one.
    <Fact>
    Public Sub ReservaUtilNoSuperaLaTotal()
        Dim p As New Points3D
        p.addpoint(37, 61, 100) : p.addpoint(981, 13, 110) : p.addpoint(22, 947, 120)
        p.addpoint(963, 991, 130) : p.addpoint(488, 529, 115)
        Dim contorno = brimeTec.funShapes.creaPoligono(1, New PointF() {New PointF(0, 0), New PointF(0, 1000), New PointF(1000, 1000), New PointF(1000, 0), New PointF(0, 0)})
        Using f As New AsistenteReserva1(p, contorno)
            f.Show()
            Dim numeros = f.Controls.OfType(Of NumericUpDown).ToList
            numeros(0).Value = 100 ' paso de la malla
            numeros(1).Value = 50 ' cota del muro
            numeros(5).Value = 0 ' nivel límite de explotación
            f.Controls.OfType(Of Button).First(Function(b) b.Text = "Calcular").PerformClick()
            Dim reserva = Function(sRotulo As String) CDbl(f.Controls.OfType(Of TextBox).First.Lines.First(Function(l) l.StartsWith(sRotulo)).Split(":"c)(1).Replace("hm³", ""))
            Assert.True(reserva("Reserva total") > 0)
            Assert.InRange(reserva("Reserva útil"), 0, reserva("Reserva total"))
        End Using
    End Sub
End Class
