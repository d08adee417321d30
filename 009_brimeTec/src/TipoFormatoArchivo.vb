''' <summary>
''' Formato del archivo de una capa de formas: shape (.shp/.shx/.dbf) o sche, el binario propio
''' que lee funShapesBin.
''' </summary>
Public Enum TipoFormatoArchivo As Byte
    shape = 0
    sche = 1
End Enum
