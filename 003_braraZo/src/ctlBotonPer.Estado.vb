' Estado del ratón y de la selección que ctlBotonPer lee al pintarse.
Partial Public Class ctlBotonPer

    ''' <summary>El botón se ha seleccionado (Seleccionado) y se pinta hundido.</summary>
    Private buttonCheked As Boolean
    ''' <summary>El botón izquierdo del ratón está pulsado sobre el botón.</summary>
    Private buttonPressed As Boolean
    ''' <summary>El ratón está sobre el botón.</summary>
    Private mouseOver As Boolean

    ''' <summary>Es el botón por defecto del formulario.</summary>
    Private ReadOnly Property defaultButton As Boolean
        Get
            Return Me.IsDefault
        End Get
    End Property

    Protected Overrides Sub OnMouseEnter(ByVal e As System.EventArgs)
        mouseOver = True
        Me.Invalidate()
        MyBase.OnMouseEnter(e)
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
        mouseOver = False
        buttonPressed = False
        Me.Invalidate()
        MyBase.OnMouseLeave(e)
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = MouseButtons.Left Then
            buttonPressed = True
            Me.Invalidate()
        End If
        MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        buttonPressed = False
        Me.Invalidate()
        MyBase.OnMouseUp(e)
    End Sub

End Class
