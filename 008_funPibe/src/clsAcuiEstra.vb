''' <summary>
''' Un estrato del acuífero de un ensayo: transmisividad, coeficiente de almacenamiento y
''' profundidad del muro (metros).
''' </summary>
<Serializable()> _
Public Class clsAcuiEstra
    Public Property Transmisividad As Single
    Public Property CoefAlmacena As Single
    Public Property ProfMuro As Single
End Class
