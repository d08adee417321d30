' Edits the values of a single-precision grid shown as labels, and pans the view over it.
' Double-clicking a label places the floating txtDatos_1 editor over it, and Enter writes the
' typed value back to that label. The two scroll bars set the visible X and Y origin: txtDatos_11
' and txtDatos_12 mirror their positions, and typing into those boxes moves the bars. Every scroll
' change redraws through malla2control. The vertical bar holds negated Y values, so that larger Y
' sits toward the top.
Imports funGene
Imports brimeTec
Imports funTrasero

Partial Public Class frmMDTEdi
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtDatos_12 As System.Windows.Forms.TextBox
    Friend WithEvents txtDatos_11 As System.Windows.Forms.TextBox
    Friend WithEvents NumericUpDown_3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents VScrollBar1 As System.Windows.Forms.VScrollBar
    Friend WithEvents HScrollBar1 As System.Windows.Forms.HScrollBar
    Public WithEvents txtDatos_1 As System.Windows.Forms.TextBox

#Region "Variables"

    ''' <summary>
    ''' Grid that supplies the coordinate limits, the step and the null value used by the handlers
    ''' below.
    ''' </summary>
    Private esaMalla As clsMallaSingle
    ''' <summary>
    ''' Label being edited; it is set by a double-click and must be set before Enter can write a
    ''' value back.
    ''' </summary>
    Private lblActivo As Label
#End Region

#Region "Eventos Descontrolados"

    ''' <summary>
    ''' Places the editor one pixel up and left of the clicked label, seeds it with the label's text
    ''' and records the label as the edit target.
    ''' </summary>
    Private Sub lblDato_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim plb As Label = DirectCast(sender, Label)

        txtDatos_1.Visible = False
        txtDatos_1.Location = New Point(plb.Left - 1, plb.Top - 1)
        txtDatos_1.Text = plb.Text
        txtDatos_1.Visible = True

        lblActivo = plb
    End Sub

    Private Sub lblDato_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    End Sub

    Private Sub lblDato_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub lblDato_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub lblDato_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    End Sub

    Private Sub lblDato_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    End Sub
#End Region

#Region "Eventos Controlados"

    Private Sub NumericUpDown_3_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown_3.ValueChanged
        ' The step is applied only while bMeMeto is True.
        If Me.bMeMeto Then
            Me.HScrollBar1.SmallChange = CInt(Me.NumericUpDown_3.Value)
            Me.HScrollBar1.LargeChange = CInt(Me.NumericUpDown_3.Value)
            Me.VScrollBar1.SmallChange = CInt(Me.NumericUpDown_3.Value)
            Me.VScrollBar1.LargeChange = CInt(Me.NumericUpDown_3.Value)
            ' The bar's reachable top is Maximum minus LargeChange plus 1. For example, yMin 100
            ' and step 10 give Maximum -91 and a reachable top of -100, so the displayed Y stops
            ' at yMin.
            Me.VScrollBar1.Maximum = -CInt(Me.esaMalla.yMin - CSng(Me.NumericUpDown_3.Value) + 1.0F)
        End If
    End Sub

    Private Sub txtDatos_1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDatos_1.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim nElemento As Single

            ' A blank entry stores the grid's null value instead of a number.
            If txtDatos_1.Text.Trim = "" Then
                Me.lblActivo.Text = Me.esaMalla.ValorNulo.ToString
            Else
                nElemento = CSng(txtDatos_1.Text.ToNumber)

                Me.lblActivo.Text = nElemento.ToString
            End If

            txtDatos_1.Visible = False
        End If

        If e.KeyCode = Keys.Escape Then
            txtDatos_1.Visible = False
        End If
    End Sub

    Private Sub txtDatos_1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_1.KeyPress
        ' The grid-value editor accepts digits, a decimal point and a minus sign.
        e = funValidaTeclas.limitaTeclas(sender, e, funValidaTeclas.RestriccionTeclas.Solo_numeros_decimal_menos, "")
    End Sub

    Private Sub txtDatos_1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_1.LostFocus
    End Sub

    Private Sub txtDatos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatos_12.KeyPress, txtDatos_11.KeyPress
        ' The position boxes take no minus sign.
        e = funValidaTeclas.limitaTeclas(sender, e, funValidaTeclas.RestriccionTeclas.Solo_numeros_decimal, "")
    End Sub

    Private Sub txtDatos_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatos_12.LostFocus, txtDatos_11.LostFocus
        Dim ptxt As TextBox = DirectCast(sender, TextBox)
        Dim iCual As Integer = funMisce.getIndex(ptxt.Name)
        ' Keeps a span of nine grid steps in view. For example, with xMin 0, xMax 1000 and a step
        ' of 10, the origin stays within 0 to 910, so typing 950 becomes 910.
        Dim nPasoEnControl As Integer = 9 * Me.esaMalla.PasoMallaX
        Dim nVal As Single

        If ptxt.Text <> "" Then
            nVal = CSng(ptxt.Text.ToNumber)

            ' The index parsed from the control name decides the axis: odd (11) is X, even (12) is
            ' Y.
            If (iCual Mod 2) = 1 Then
                nVal = funMates.fMax(Me.esaMalla.xMin, funMates.fMin(nVal, Me.esaMalla.xMax - nPasoEnControl))
                Me.HScrollBar1.Value = CInt(nVal)
            Else
                nVal = funMates.fMax(Me.esaMalla.yMin, funMates.fMin(nVal, Me.esaMalla.yMax - nPasoEnControl))
                ' The value is negated to match the vertical bar's inverted scale. Setting Value
                ' raises VScrollBar1_ValueChanged, which redraws.
                Me.VScrollBar1.Value = -CInt(nVal)
            End If
            ' Shows the clamped value in place of what was typed.
            ptxt.Text = nVal.ToString
        End If
    End Sub

    Private Sub HScrollBar1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HScrollBar1.ValueChanged
        Me.txtDatos_11.Text = Me.HScrollBar1.Value.ToString
        malla2control()
    End Sub

    Private Sub VScrollBar1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles VScrollBar1.ValueChanged
        ' Negates back, so the box shows a real Y coordinate.
        Me.txtDatos_12.Text = (-1 * Me.VScrollBar1.Value).ToString
        malla2control()

    End Sub
#End Region


End Class
