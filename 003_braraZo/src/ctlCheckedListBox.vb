Imports System.ComponentModel

' _________________________________________________________________
' Lista con casillas donde cada elemento tiene su color de texto y
' que puede limitarse a una sola casilla marcada (CheckOnlyOne)
' _________________________________________________________________
<ToolboxItem(True)> _
Public Class ctlCheckedListBox
    Inherits System.Windows.Forms.CheckedListBox

    Private bCheckOnlyOne As Boolean
    Private ReadOnly losColores As New Dictionary(Of Object, Color)
    Private bDesmarcando As Boolean

    ''' <summary>Se lanza después de que una casilla haya cambiado de estado.</summary>
    Public Event ItemCheckChanged()

    ''' <summary>Si es cierto, al marcar un elemento se desmarcan los demás.</summary>
    <DefaultValue(False)> Public Property CheckOnlyOne As Boolean
        Get
            Return bCheckOnlyOne
        End Get
        Set(ByVal value As Boolean)
            bCheckOnlyOne = value
        End Set
    End Property

    ''' <summary>Añade un elemento que se pinta con el color dado.</summary>
    Public Function Add(ByVal elItem As Object, ByVal elColor As Color) As Integer
        losColores(elItem) = elColor
        Return Me.Items.Add(elItem)
    End Function

    ''' <summary>Color del texto del elemento nIndex.</summary>
    Public Property ColorItem(ByVal nIndex As Integer) As Color
        Get
            Dim c As Color
            If losColores.TryGetValue(Me.Items(nIndex), c) Then Return c
            Return Me.ForeColor
        End Get
        Set(ByVal value As Color)
            losColores(Me.Items(nIndex)) = value
            Me.Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)
        If e.Index >= 0 AndAlso e.Index < Me.Items.Count Then
            e = New DrawItemEventArgs(e.Graphics, e.Font, e.Bounds, e.Index, e.State, ColorItem(e.Index), e.BackColor)
        End If
        MyBase.OnDrawItem(e)
    End Sub

    Protected Overrides Sub OnItemCheck(ByVal ice As ItemCheckEventArgs)
        MyBase.OnItemCheck(ice)
        If bCheckOnlyOne AndAlso ice.NewValue = CheckState.Checked AndAlso Not bDesmarcando Then
            bDesmarcando = True
            For i As Integer = 0 To Me.Items.Count - 1
                If i <> ice.Index AndAlso Me.GetItemChecked(i) Then Me.SetItemChecked(i, False)
            Next
            bDesmarcando = False
        End If
        ' El nuevo estado se guarda después de ItemCheck; el aviso va cuando ya está guardado
        If Not bDesmarcando Then
            If Me.IsHandleCreated Then
                Me.BeginInvoke(New MethodInvoker(AddressOf avisaCambio))
            Else
                bPendiente = True
            End If
        End If
    End Sub

    Private bPendiente As Boolean

    Private Sub avisaCambio()
        RaiseEvent ItemCheckChanged()
    End Sub

    Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
        MyBase.OnHandleCreated(e)
        If bPendiente Then
            bPendiente = False
            Me.BeginInvoke(New MethodInvoker(AddressOf avisaCambio))
        End If
    End Sub

End Class
