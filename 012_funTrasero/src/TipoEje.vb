' The vertical axis a series is drawn on (clsRepresentaSerie.EjeVertical): Eje1 the usual axis,
' Eje2 the secondary one.
Public Enum TipoEje As Byte
    Eje1 = 1
    Eje2 = 2
End Enum
