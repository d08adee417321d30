' Name that 008_funPibe uses for the vertical axis a series is drawn on
' (clsRepresentaSerie.EjeVertical: 1 the usual axis, 2 the secondary one).
Public Enum TipoEje As Byte
    Eje1 = 1
    Eje2 = 2
End Enum
