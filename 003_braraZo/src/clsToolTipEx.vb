''' <summary>
''' Tooltip that draws itself with its own font and background colour. Both constructors turn on
''' owner drawing and attach two handlers. OnPopup sizes the tip from the text measured in that
''' font. OnDraw paints the background, the border and centred text with the stored colour and font.
''' </summary>
Public Class clsToolTipEx
    Inherits ToolTip

    Private miLetra As Font = New Font("Arial", 9)
    Public Property Fuente() As Font
        Get
            Return miLetra
        End Get
        Set(ByVal Value As Font)
            miLetra = Value
        End Set
    End Property
    Private miFondo As Color = SystemColors.Info
    ''' <summary>
    ''' The colour is kept as given for the own drawing; the base tooltip takes it opaque, since
    ''' Mono's refuses a translucent one.
    ''' </summary>
    Public Shadows Property BackColor() As Color
        Get
            Return miFondo
        End Get
        Set(ByVal value As Color)
            miFondo = value
            MyBase.BackColor = Color.FromArgb(255, value)
        End Set
    End Property
    '--
    Public Sub New()
        MyBase.New()
        OwnerDraw = True
        AddHandler Me.Draw, New DrawToolTipEventHandler(AddressOf OnDraw)
        AddHandler Popup, New PopupEventHandler(AddressOf OnPopup)
    End Sub

    Public Sub New(ByVal Cont As System.ComponentModel.IContainer)
        MyBase.New(Cont)
        OwnerDraw = True
        AddHandler Draw, New DrawToolTipEventHandler(AddressOf OnDraw)
        AddHandler Popup, New PopupEventHandler(AddressOf OnPopup)
    End Sub

    Private Sub OnDraw(sender As Object, e As DrawToolTipEventArgs)
        ' New event arguments carry the unaltered BackColor and miLetra, so drawing uses them
        ' instead of the values the event supplied.
        Dim ToolTipEventArgs = New DrawToolTipEventArgs(e.Graphics, e.AssociatedWindow, e.AssociatedControl, e.Bounds,
            e.ToolTipText, Me.BackColor, Me.ForeColor, miLetra)
        ToolTipEventArgs.DrawBackground()
        ToolTipEventArgs.DrawBorder()
        ToolTipEventArgs.DrawText(TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.TextBoxControl)
    End Sub

    ''' <summary>
    ''' Balloon tips keep their default size. Otherwise the measured text gets 20% extra width and
    ''' 10% extra height as margin: 100 by 14 becomes 120 by 15.
    ''' </summary>
    Private Sub OnPopup(sender As Object, e As PopupEventArgs)
        If (Me.IsBalloon) Then
            '-- no change
        Else
            Dim textSize As SizeF
            Using g As Graphics = e.AssociatedControl.CreateGraphics()
                textSize = g.MeasureString(GetToolTip(e.AssociatedControl), miLetra)
            End Using
            e.ToolTipSize = New Size(Convert.ToInt32(textSize.Width * 1.2), Convert.ToInt32(textSize.Height * 1.1))
        End If
    End Sub
End Class
