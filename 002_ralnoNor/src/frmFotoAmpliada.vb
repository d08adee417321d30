''' <summary>
''' Shows an image enlarged on a single shared form that fills the primary screen less a 10-pixel
''' margin. Instance reuses the live form or makes a new one once the last has been disposed.
''' Clicking the form or the picture, or moving the mouse off either, closes and disposes it.
''' </summary>
Public Class frmFotoAmpliada

	Private Shared ChildInstance As frmFotoAmpliada = Nothing

	Private miImagen As Image

#Region "Propiedades del formulario"
	Public Property EsaImagen() As Image
		Get
			' The getter reads the picture box, not miImagen, so it returns the image actually
			' shown.
			Return Me.picFoto.BackgroundImage
		End Get
		Set(ByVal Value As Image)
			miImagen = Value
			Me.picFoto.BackgroundImage = miImagen
		End Set
	End Property
#End Region

#Region "Metodos para este formulario"
	Public Shared Function Instance() As frmFotoAmpliada
		If (ChildInstance Is Nothing OrElse ChildInstance.IsDisposed) Then
			ChildInstance = New frmFotoAmpliada
		End If
		ChildInstance.BringToFront()
		Return ChildInstance
	End Function

	Private Sub cierraForm()
		Me.Close()
		' Disposing makes IsDisposed true, so the next Instance call builds a new form.
		Me.Dispose()
	End Sub

#End Region

	Private Sub frmFotoAmpliada_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
		cierraForm()
	End Sub

	Private Sub frmFotoAmpliada_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		With Me
			.SetBounds(10, 10, System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - 20, System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - 20)
		End With
	End Sub

	Private Sub frmFotoAmpliada_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseLeave, picFoto.MouseLeave
		cierraForm()
	End Sub

	Private Sub picFoto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picFoto.Click
		cierraForm()
	End Sub

End Class
