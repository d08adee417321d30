' Constructor without size that brimeTec's symbol catalogues call.
Partial Public Class clsSimbolo

    ''' <summary>
    ''' As the full constructor, with the size left at iniciaClase's default.
    ''' </summary>
    Public Sub New(ByVal _ID As Int32, ByVal _IDE As String, ByVal _Estilo As Byte, ByVal _Color As Int32)
        Me.New()
        Me.nIDE = _ID
        Me.sIde = _IDE
        Me.nStyle = _Estilo
        Me._Color = Color.FromArgb(_Color)
    End Sub

End Class
