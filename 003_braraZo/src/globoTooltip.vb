''' <summary>
''' Globo de ayuda que se muestra a demanda sobre una ventana (identificada por su handle).
''' Los colores se dan en formato RGB entero (como devuelve RGB()).
''' </summary>
Public Class globoTooltip

    Public Enum ttWindowType
        TT_NORMAL
        TT_SOMBRA_DERECHA_ABAJO
    End Enum

    Public Enum ttStyleEnum
        TT_STANDARD
        TT_BALLOON
    End Enum

    Public Enum ttIconType
        TTI_NONE = 0
        TTI_INFO = 1
        TTI_WARNING = 2
        TTI_ERROR = 3
        TTI_INFO_LARGE = 4
    End Enum

    Private elTip As ToolTip
    Private elControl As Control

    Public Property WindowType As ttWindowType = ttWindowType.TT_NORMAL
    Public Property Style As ttStyleEnum = ttStyleEnum.TT_STANDARD
    Public Property Icon As ttIconType = ttIconType.TTI_NONE
    Public Property TipFont As Font
    Public Property ForeColor As Integer = ColorTranslator.ToWin32(SystemColors.InfoText)
    Public Property BackColor As Integer = ColorTranslator.ToWin32(SystemColors.Info)
    ''' <summary>Milisegundos que el globo queda visible.</summary>
    Public Property VisibleTime As Integer = 5000
    ''' <summary>Milisegundos de espera antes de mostrarse al pasar el ratón.</summary>
    Public Property DelayTime As Integer = 500
    ''' <summary>Si es falso, el globo sale también al pasar el ratón sobre la ventana.</summary>
    Public Property PopupOnDemand As Boolean = True
    Public Property Title As String = ""
    Public Property TipText As String = ""

    ''' <summary>Crea el globo con las propiedades actuales para la ventana hWnd.</summary>
    Public Sub CreateToolTip(ByVal hWnd As Integer)
        Destroy()
        elControl = Control.FromHandle(New IntPtr(hWnd))
        elTip = New ToolTip With {
            .IsBalloon = (Style = ttStyleEnum.TT_BALLOON),
            .ToolTipTitle = Title,
            .ToolTipIcon = iconoDe(Icon),
            .ForeColor = ColorTranslator.FromWin32(ForeColor),
            .BackColor = ColorTranslator.FromWin32(BackColor),
            .InitialDelay = DelayTime,
            .AutoPopDelay = VisibleTime}
        If Not elTip.IsBalloon AndAlso TipFont IsNot Nothing Then
            elTip.OwnerDraw = True
            AddHandler elTip.Popup, AddressOf midePopup
            AddHandler elTip.Draw, AddressOf pintaTip
        End If
        If Not PopupOnDemand AndAlso elControl IsNot Nothing Then elTip.SetToolTip(elControl, TipText)
    End Sub

    ''' <summary>Muestra el globo en (x, y) de la ventana hWnd durante VisibleTime.</summary>
    Public Sub Show(ByVal x As Integer, ByVal y As Integer, ByVal hWnd As Integer)
        If elTip Is Nothing OrElse elControl Is Nothing OrElse elControl.Handle.ToInt32 <> hWnd Then CreateToolTip(hWnd)
        If elControl Is Nothing Then Return
        elTip.Show(TipText, elControl, x, y, VisibleTime)
    End Sub

    ''' <summary>Oculta y libera el globo.</summary>
    Public Sub Destroy()
        If elTip IsNot Nothing Then
            If elControl IsNot Nothing AndAlso Not elControl.IsDisposed Then elTip.Hide(elControl)
            elTip.Dispose()
            elTip = Nothing
        End If
        elControl = Nothing
    End Sub

    Friend Shared Function iconoDe(ByVal eIcono As ttIconType) As ToolTipIcon
        Select Case eIcono
            Case ttIconType.TTI_INFO, ttIconType.TTI_INFO_LARGE : Return ToolTipIcon.Info
            Case ttIconType.TTI_WARNING : Return ToolTipIcon.Warning
            Case ttIconType.TTI_ERROR : Return ToolTipIcon.Error
            Case Else : Return ToolTipIcon.None
        End Select
    End Function

    Private Sub midePopup(ByVal sender As Object, ByVal e As PopupEventArgs)
        Dim s As Size = TextRenderer.MeasureText(TipText, TipFont)
        e.ToolTipSize = New Size(s.Width + 8, s.Height + 6)
    End Sub

    Private Sub pintaTip(ByVal sender As Object, ByVal e As DrawToolTipEventArgs)
        e.DrawBackground()
        e.DrawBorder()
        TextRenderer.DrawText(e.Graphics, e.ToolTipText, TipFont, e.Bounds, ColorTranslator.FromWin32(ForeColor),
                              TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
    End Sub

End Class
