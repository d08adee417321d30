Partial Public Module funDeclara

	Public Interface IConNombre_Guarda

		Property Nombre() As String
		''' <summary>
		''' A False result keeps the item open in confirCerrar.
		''' </summary>
		Function guardar() As Boolean
		Property HayCambios As Boolean
	End Interface

End Module
