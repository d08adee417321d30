' Converts integer colour codes 0 to 256 into VB RGB values and builds DXF layers from shapes,
' each shape carrying an elevation and a text label. It also defines a scale-bar graphic tied to a
' map view. autoCad2RGB is a fixed lookup table. The long creaCapaDXF overload puts every shape
' into a new clsDxf under one layer named "0", then hands the whole drawing to the layer made by
' the short overload. clsGrafiEscala holds a reference to a view graphic and draws the bar through
' pintaEscala in canvas pixels. It stores the drawn bounds back in paper units for hit testing,
' and writes and reads its style, font and colour through XML elements with matching paths.
Imports Microsoft.VisualBasic
Imports System
Imports funGene.basApp
Imports funGene.BaseDatos

Imports funGene.funMates
Imports funGene.funDatos
Imports funGene.funCadenas
Imports funGDI.funGDI
Imports funTrasero.FunMapa
Imports funTrasero.FunCapas
Imports funTrasero.FunVistas
Imports funTrasero.funFilas
Imports System.Drawing
Imports funGene.funCtrArbol
Imports brimeTec.funDXF
Imports funGene.funFichero
Imports funTrasero.funInfo
Imports funGene.basGlobal

Public Module funDXF
    'Del codigo autocad convierte el color equivalente en código de color RGB VB
    Public Function autoCad2RGB(ByRef n As Integer) As Integer
        Dim result As Integer = 0

        ' Colores automaticos
        'Blanco
        Dim r As Integer
        Dim v As Integer
        Dim a As Integer

        ' From 10 to 249 the entries come in runs of ten. In each run the even codes hold one hue
        ' at falling strength (255, 189, 129, 104, 79 on the leading channel), and each odd code
        ' is a paler tint of the even code before it. For example, 10 gives (255,0,0) and 11 gives
        ' (255,170,170).
        Select Case n
            Case 0
                r = 255 : v = 255 : a = 255
            Case 1
                r = 255 : v = 0 : a = 0
            Case 2
                r = 255 : v = 255 : a = 0
            Case 3
                r = 0 : v = 255 : a = 0
            Case 4
                r = 0 : v = 255 : a = 255
            Case 5
                r = 0 : v = 0 : a = 255
            Case 6
                r = 255 : v = 0 : a = 255
            Case 7
                r = 0 : v = 0 : a = 0
            Case 8
                r = 65 : v = 65 : a = 65
            Case 9
                r = 128 : v = 128 : a = 128
            Case 10
                r = 255 : v = 0 : a = 0
            Case 11
                r = 255 : v = 170 : a = 170
            Case 12
                r = 189 : v = 0 : a = 0
            Case 13
                r = 189 : v = 126 : a = 126
            Case 14
                r = 129 : v = 0 : a = 0
            Case 15
                r = 129 : v = 86 : a = 86
            Case 16
                r = 104 : v = 0 : a = 0
            Case 17
                r = 104 : v = 69 : a = 69
            Case 18
                r = 79 : v = 0 : a = 0
            Case 19
                r = 79 : v = 53 : a = 53
            Case 20
                r = 255 : v = 63 : a = 0
            Case 21
                r = 255 : v = 191 : a = 170
            Case 22
                r = 189 : v = 46 : a = 0
            Case 23
                r = 189 : v = 141 : a = 126
            Case 24
                r = 129 : v = 31 : a = 0
            Case 25
                r = 129 : v = 96 : a = 86
            Case 26
                r = 104 : v = 25 : a = 0
            Case 27
                r = 104 : v = 78 : a = 69
            Case 28
                r = 79 : v = 19 : a = 0
            Case 29
                r = 79 : v = 59 : a = 53
            Case 30
                r = 255 : v = 127 : a = 0
            Case 31
                r = 255 : v = 212 : a = 170
            Case 32
                r = 189 : v = 94 : a = 0
            Case 33
                r = 189 : v = 157 : a = 126
            Case 34
                r = 129 : v = 64 : a = 0
            Case 35
                r = 129 : v = 107 : a = 86
            Case 36
                r = 104 : v = 52 : a = 0
            Case 37
                r = 104 : v = 86 : a = 69
            Case 38
                r = 79 : v = 39 : a = 0
            Case 39
                r = 79 : v = 66 : a = 53
            Case 40
                r = 255 : v = 191 : a = 0
            Case 41
                r = 255 : v = 234 : a = 170
            Case 42
                r = 189 : v = 141 : a = 0
            Case 43
                r = 189 : v = 173 : a = 126
            Case 44
                r = 129 : v = 96 : a = 0
            Case 45
                r = 129 : v = 118 : a = 86
            Case 46
                r = 104 : v = 78 : a = 0
            Case 47
                r = 104 : v = 95 : a = 69
            Case 48
                r = 79 : v = 59 : a = 0
            Case 49
                r = 79 : v = 73 : a = 53
            Case 50
                r = 255 : v = 255 : a = 0
            Case 51
                r = 255 : v = 255 : a = 170
            Case 52
                r = 189 : v = 189 : a = 0
            Case 53
                r = 189 : v = 189 : a = 126
            Case 54
                r = 129 : v = 129 : a = 0
            Case 55
                r = 129 : v = 129 : a = 86
            Case 56
                r = 104 : v = 104 : a = 0
            Case 57
                r = 104 : v = 104 : a = 69
            Case 58
                r = 79 : v = 79 : a = 0
            Case 59
                r = 79 : v = 79 : a = 53
            Case 60
                r = 191 : v = 255 : a = 0
            Case 61
                r = 234 : v = 255 : a = 170
            Case 62
                r = 141 : v = 189 : a = 0
            Case 63
                r = 173 : v = 189 : a = 126
            Case 64
                r = 96 : v = 129 : a = 0
            Case 65
                r = 118 : v = 129 : a = 86
            Case 66
                r = 78 : v = 104 : a = 0
            Case 67
                r = 95 : v = 104 : a = 69
            Case 68
                r = 59 : v = 79 : a = 0
            Case 69
                r = 73 : v = 79 : a = 53
            Case 70
                r = 127 : v = 255 : a = 0
            Case 71
                r = 212 : v = 255 : a = 170
            Case 72
                r = 94 : v = 189 : a = 0
            Case 73
                r = 157 : v = 189 : a = 126
            Case 74
                r = 64 : v = 129 : a = 0
            Case 75
                r = 107 : v = 129 : a = 86
            Case 76
                r = 52 : v = 104 : a = 0
            Case 77
                r = 86 : v = 104 : a = 69
            Case 78
                r = 39 : v = 79 : a = 0
            Case 79
                r = 66 : v = 79 : a = 53
            Case 80
                r = 63 : v = 255 : a = 0
            Case 81
                r = 191 : v = 255 : a = 170
            Case 82
                r = 46 : v = 189 : a = 0
            Case 83
                r = 141 : v = 189 : a = 126
            Case 84
                r = 31 : v = 129 : a = 0
            Case 85
                r = 96 : v = 129 : a = 86
            Case 86
                r = 25 : v = 104 : a = 0
            Case 87
                r = 78 : v = 104 : a = 69
            Case 88
                r = 19 : v = 79 : a = 0
            Case 89
                r = 59 : v = 79 : a = 53
            Case 90
                r = 0 : v = 255 : a = 0
            Case 91
                r = 170 : v = 255 : a = 170
            Case 92
                r = 0 : v = 189 : a = 0
            Case 93
                r = 126 : v = 189 : a = 126
            Case 94
                r = 0 : v = 129 : a = 0
            Case 95
                r = 86 : v = 129 : a = 86
            Case 96
                r = 0 : v = 104 : a = 0
            Case 97
                r = 69 : v = 104 : a = 69
            Case 98
                r = 0 : v = 79 : a = 0
            Case 99
                r = 53 : v = 79 : a = 53
            Case 100
                r = 0 : v = 255 : a = 63
            Case 101
                r = 170 : v = 255 : a = 191
            Case 102
                r = 0 : v = 189 : a = 46
            Case 103
                r = 126 : v = 189 : a = 141
            Case 104
                r = 0 : v = 129 : a = 31
            Case 105
                r = 86 : v = 129 : a = 96
            Case 106
                r = 0 : v = 104 : a = 25
            Case 107
                r = 69 : v = 104 : a = 78
            Case 108
                r = 0 : v = 79 : a = 19
            Case 109
                r = 53 : v = 79 : a = 59
            Case 110
                r = 0 : v = 255 : a = 127
            Case 111
                r = 170 : v = 255 : a = 212
            Case 112
                r = 0 : v = 189 : a = 94
            Case 113
                r = 126 : v = 189 : a = 157
            Case 114
                r = 0 : v = 129 : a = 64
            Case 115
                r = 86 : v = 129 : a = 107
            Case 116
                r = 0 : v = 104 : a = 52
            Case 117
                r = 69 : v = 104 : a = 86
            Case 118
                r = 0 : v = 79 : a = 39
            Case 119
                r = 53 : v = 79 : a = 66
            Case 120
                r = 0 : v = 255 : a = 191
            Case 121
                r = 170 : v = 255 : a = 234
            Case 122
                r = 0 : v = 189 : a = 141
            Case 123
                r = 126 : v = 189 : a = 173
            Case 124
                r = 0 : v = 129 : a = 96
            Case 125
                r = 86 : v = 129 : a = 118
            Case 126
                r = 0 : v = 104 : a = 78
            Case 127
                r = 69 : v = 104 : a = 95
            Case 128
                r = 0 : v = 79 : a = 59
            Case 129
                r = 53 : v = 79 : a = 73
            Case 130
                r = 0 : v = 255 : a = 255
            Case 131
                r = 170 : v = 255 : a = 255
            Case 132
                r = 0 : v = 189 : a = 189
            Case 133
                r = 126 : v = 189 : a = 189
            Case 134
                r = 0 : v = 129 : a = 129
            Case 135
                r = 86 : v = 129 : a = 129
            Case 136
                r = 0 : v = 104 : a = 104
            Case 137
                r = 69 : v = 104 : a = 104
            Case 138
                r = 0 : v = 79 : a = 79
            Case 139
                r = 53 : v = 79 : a = 79
            Case 140
                r = 0 : v = 191 : a = 255
            Case 141
                r = 170 : v = 234 : a = 255
            Case 142
                r = 0 : v = 141 : a = 189
            Case 143
                r = 126 : v = 173 : a = 189
            Case 144
                r = 0 : v = 96 : a = 129
            Case 145
                r = 86 : v = 118 : a = 129
            Case 146
                r = 0 : v = 78 : a = 104
            Case 147
                r = 69 : v = 95 : a = 104
            Case 148
                r = 0 : v = 59 : a = 79
            Case 149
                r = 53 : v = 73 : a = 79
            Case 150
                r = 0 : v = 127 : a = 255
            Case 151
                r = 170 : v = 212 : a = 255
            Case 152
                r = 0 : v = 94 : a = 189
            Case 153
                r = 126 : v = 157 : a = 189
            Case 154
                r = 0 : v = 64 : a = 129
            Case 155
                r = 86 : v = 107 : a = 129
            Case 156
                r = 0 : v = 52 : a = 104
            Case 157
                r = 69 : v = 86 : a = 104
            Case 158
                r = 0 : v = 39 : a = 79
            Case 159
                r = 53 : v = 66 : a = 79
            Case 160
                r = 0 : v = 63 : a = 255
            Case 161
                r = 170 : v = 191 : a = 255
            Case 162
                r = 0 : v = 46 : a = 189
            Case 163
                r = 126 : v = 141 : a = 189
            Case 164
                r = 0 : v = 31 : a = 129
            Case 165
                r = 86 : v = 96 : a = 129
            Case 166
                r = 0 : v = 25 : a = 104
            Case 167
                r = 69 : v = 78 : a = 104
            Case 168
                r = 0 : v = 19 : a = 79
            Case 169
                r = 53 : v = 59 : a = 79
            Case 170
                r = 0 : v = 0 : a = 255
            Case 171
                r = 170 : v = 170 : a = 255
            Case 172
                r = 0 : v = 0 : a = 189
            Case 173
                r = 126 : v = 126 : a = 189
            Case 174
                r = 0 : v = 0 : a = 129
            Case 175
                r = 86 : v = 86 : a = 129
            Case 176
                r = 0 : v = 0 : a = 104
            Case 177
                r = 69 : v = 69 : a = 104
            Case 178
                r = 0 : v = 0 : a = 79
            Case 179
                r = 53 : v = 53 : a = 79
            Case 180
                r = 63 : v = 0 : a = 255
            Case 181
                r = 191 : v = 170 : a = 255
            Case 182
                r = 46 : v = 0 : a = 189
            Case 183
                r = 141 : v = 126 : a = 189
            Case 184
                r = 31 : v = 0 : a = 129
            Case 185
                r = 96 : v = 86 : a = 129
            Case 186
                r = 25 : v = 0 : a = 104
            Case 187
                r = 78 : v = 69 : a = 104
            Case 188
                r = 19 : v = 0 : a = 79
            Case 189
                r = 59 : v = 53 : a = 79
            Case 190
                r = 127 : v = 0 : a = 255
            Case 191
                r = 212 : v = 170 : a = 255
            Case 192
                r = 94 : v = 0 : a = 189
            Case 193
                r = 157 : v = 126 : a = 189
            Case 194
                r = 64 : v = 0 : a = 129
            Case 195
                r = 107 : v = 86 : a = 129
            Case 196
                r = 52 : v = 0 : a = 104
            Case 197
                r = 86 : v = 69 : a = 104
            Case 198
                r = 39 : v = 0 : a = 79
            Case 199
                r = 66 : v = 53 : a = 79
            Case 200
                r = 191 : v = 0 : a = 255
            Case 201
                r = 234 : v = 170 : a = 255
            Case 202
                r = 141 : v = 0 : a = 189
            Case 203
                r = 173 : v = 126 : a = 189
            Case 204
                r = 96 : v = 0 : a = 129
            Case 205
                r = 118 : v = 86 : a = 129
            Case 206
                r = 78 : v = 0 : a = 104
            Case 207
                r = 95 : v = 69 : a = 104
            Case 208
                r = 59 : v = 0 : a = 79
            Case 209
                r = 73 : v = 53 : a = 79
            Case 210
                r = 255 : v = 0 : a = 255
            Case 211
                r = 255 : v = 170 : a = 255
            Case 212
                r = 189 : v = 0 : a = 189
            Case 213
                r = 189 : v = 126 : a = 189
            Case 214
                r = 129 : v = 0 : a = 129
            Case 215
                r = 129 : v = 86 : a = 129
            Case 216
                r = 104 : v = 0 : a = 104
            Case 217
                r = 104 : v = 69 : a = 104
            Case 218
                r = 79 : v = 0 : a = 79
            Case 219
                r = 79 : v = 53 : a = 79
            Case 220
                r = 255 : v = 0 : a = 191
            Case 221
                r = 255 : v = 170 : a = 234
            Case 222
                r = 189 : v = 0 : a = 141
            Case 223
                r = 189 : v = 126 : a = 173
            Case 224
                r = 129 : v = 0 : a = 96
            Case 225
                r = 129 : v = 86 : a = 118
            Case 226
                r = 104 : v = 0 : a = 78
            Case 227
                r = 104 : v = 69 : a = 95
            Case 228
                r = 79 : v = 0 : a = 59
            Case 229
                r = 79 : v = 53 : a = 73
            Case 230
                r = 255 : v = 0 : a = 127
            Case 231
                r = 255 : v = 170 : a = 212
            Case 232
                r = 189 : v = 0 : a = 94
            Case 233
                r = 189 : v = 126 : a = 157
            Case 234
                r = 129 : v = 0 : a = 64
            Case 235
                r = 129 : v = 86 : a = 107
            Case 236
                r = 104 : v = 0 : a = 52
            Case 237
                r = 104 : v = 69 : a = 86
            Case 238
                r = 79 : v = 0 : a = 39
            Case 239
                r = 79 : v = 53 : a = 66
            Case 240
                r = 255 : v = 0 : a = 63
            Case 241
                r = 255 : v = 170 : a = 191
            Case 242
                r = 189 : v = 0 : a = 46
            Case 243
                r = 189 : v = 126 : a = 141
            Case 244
                r = 129 : v = 0 : a = 31
            Case 245
                r = 129 : v = 86 : a = 96
            Case 246
                r = 104 : v = 0 : a = 25
            Case 247
                r = 104 : v = 69 : a = 78
            Case 248
                r = 79 : v = 0 : a = 19
            Case 249
                r = 79 : v = 53 : a = 59
            ' Codes 250 to 255 are equal-channel greys of rising brightness, ending at
            ' (255,255,255).
            Case 250
                r = 51 : v = 51 : a = 51
            Case 251
                r = 80 : v = 80 : a = 80
            Case 252
                r = 105 : v = 105 : a = 105
            Case 253
                r = 130 : v = 130 : a = 130
            Case 254
                r = 190 : v = 190 : a = 190
            Case 255
                r = 255 : v = 255 : a = 255
        End Select
        ' Example: n = 1 leaves r=255, v=0, a=0, so RGB returns 255; n = 5 leaves 0, 0, 255 and
        ' returns 16711680.
        result = RGB(r, v, a)

        ' 256 matches no Case, so RGB first gives 0 and is then replaced by -1. No RGB result is
        ' negative, so this value cannot collide with a real colour.
        If n = 256 Then
            result = -1
        End If
        Return result
    End Function


    'Define los elementos de los formularios de imporación y tambien para el panel
    Public Function creaCapaDXF(ByVal tipoShape As funCapas.TipoFormas, ByVal nombreCapa As String) As clsCapaDxf
        Dim result As clsCapaDxf
        result = New clsCapaDxf(nombreCapa, tipoShape)

        result.ModoEdicion = True

        Return result
    End Function

    ''' <summary>
    ''' Converts every shape in misElementos into DXF entities and labels each with an elevation.
    ''' The elevation comes from the row at the same position in filasDatos, and the finished
    ''' drawing is loaded into a new layer. filasDatos needs at least as many rows as there are
    ''' shapes, each with the elevation at index 0. tamLetra is the label text height.
    ''' </summary>
    Public Function creaCapaDXF(ByVal tipoShape As funCapas.TipoFormas, ByVal nombreCapa As String, ByVal misElementos As ArrayList, ByVal filasDatos As ArrayList, ByVal tamLetra As Single) As clsCapaDxf
        Dim result As clsCapaDxf
        'pasamos las shapes al dxf
        Dim nuevoDXF As New clsDxf
        ' A single layer named "0" is created, and every polyline, point and text produced below
        ' is placed on it.
        Dim capaCero As New dxfCapa
        Dim f As Integer
        Dim k As Integer = 0


        result = creaCapaDXF(tipoShape, nombreCapa)

        capaCero.crear()
        capaCero.nombre = "0"
        nuevoDXF.capas.Add(capaCero)


        'pasamos de shape a capa DXF
        Dim filaDatos() As Object
        ' k counts shapes from 1, so k - 1 is the zero-based row matching the current shape; the
        ' first shape reads filasDatos(0).
        k = 0
        For Each aShape As clsShape In misElementos
            k += 1
            filaDatos = filasDatos(k - 1)
            ' The first cell of the row is converted implicitly to Integer. It becomes the Z of
            ' every vertex or point of the shape and the text of its label.
            Dim cota As Integer = filaDatos(0)
            Dim aVertice As dxfVertice
            Dim unaPoli As dxfPolilinea
            Dim unPunto As dxfPunto
            Dim elementoPart As clsShapePart
            Dim unVertice As PointF
            ' Polygons go through the polyline cast as well, so clsShapePoligono has to convert to
            ' clsShapePolilinea or CType throws InvalidCastException.
            If TypeOf aShape Is clsShapePolilinea Or TypeOf aShape Is clsShapePoligono Then
                ' Each part of a multipart shape becomes its own DXF polyline, so a shape with
                ' three parts adds three polylines that share one elevation.
                For Each elementoPart In CType(aShape, clsShapePolilinea).Enumera
                    unaPoli = New dxfPolilinea
                    unaPoli.crear()
                    unaPoli.capa = capaCero.nombre

                    unaPoli.cota = cota
                    For f = 0 To elementoPart.Count - 1
                        unVertice = elementoPart.Item(f)
                        aVertice = New dxfVertice
                        aVertice.crear()
                        aVertice.X = unVertice.X
                        aVertice.Y = unVertice.Y
                        aVertice.Z = cota
                        unaPoli.vertices.Add(aVertice)
                        ' Every vertex widens the header's extent. Points and labels do the same
                        ' below, so the drawing bounds enclose all the geometry.
                        nuevoDXF.cabecera.updateBounds(aVertice.X, aVertice.Y)
                        aVertice = Nothing
                    Next
                    nuevoDXF.polilineas.Add(unaPoli)
                    unaPoli = Nothing
                Next
            ElseIf TypeOf aShape Is clsShapePunto Then
                unPunto = New dxfPunto
                unPunto.crear()
                unPunto.capa = capaCero.nombre
                ' The point shape is converted to a PointF only to read its X and Y.
                unVertice = CType(aShape, clsShapePunto)
                unPunto.X = unVertice.X : unPunto.Y = unVertice.Y
                unPunto.Z = cota
                nuevoDXF.cabecera.updateBounds(unPunto.X, unPunto.Y)
                nuevoDXF.puntos.Add(unPunto)
                unPunto = Nothing
            Else
                ' Any other shape type abandons the whole conversion. The function returns
                ' Nothing, and the layer and every entity built for earlier shapes are discarded.
                Return Nothing
            End If

            'INDICADOR PUNTO MEDIO
            'pintamos su TAG
            Dim unTexto As dxfTexto
            ' Each polyline or point shape also gets a text at its PuntoMedio showing its
            ' elevation. The text is placed at Z 0 with colour 0 and height tamLetra.
            Dim unPto As PointF = aShape.PuntoMedio
            unTexto = New dxfTexto
            unTexto.crear()
            unTexto.capa = capaCero.nombre
            unTexto.color = 0
            unTexto.grosor = 1
            unTexto.text = cota.ToString
            unTexto.X = unPto.X
            unTexto.Y = unPto.Y
            unTexto.Z = 0
            unTexto.textHeight = tamLetra
            nuevoDXF.cabecera.updateBounds(unTexto.X, unTexto.Y)
            nuevoDXF.insertarTexto(unTexto)

        Next


        ' The drawing reaches the layer only after every shape has converted. With an empty
        ' misElementos the layer receives a drawing holding nothing but layer "0".
        result.meteDXF(nuevoDXF)

        Return result
    End Function 'dxf


End Module
''' <summary>
''' Scale-bar graphic on a layout. It draws the scale of the view graphic it points to, at its own
''' position, using its own style code, font and colour.
''' </summary>
Public Class clsGrafiEscala
    Inherits clsGrafiInfo
    ''' <summary>
    ''' The view whose scale is drawn; while it is Nothing, dibujar draws nothing and leaves the
    ''' bounds as they were. Serializa stores only its IDE.
    ''' </summary>
    Private miVistaG As clsGrafiVista = Nothing
    Public Property GraficoVista() As clsGrafiVista
        Get
            Return Me.miVistaG
        End Get
        Set(ByVal Value As clsGrafiVista)
            Me.miVistaG = Value
        End Set
    End Property
    ''' <summary>
    ''' Read-only; the font changes only through cambiaFuente, copia or DeSerializaXML.
    ''' </summary>
    Public ReadOnly Property Fuente() As Font
        Get
            Return Me.miFuente
        End Get
    End Property
    ''' <summary>
    ''' Default Arial 11, which is also the fallback DeSerializaXML uses when the stored font cannot
    ''' be built.
    ''' </summary>
    Private miFuente As Font = New Font("Arial", 11)
    Private miColor As Color = Color.Black
    Public Property ColorFuente() As Color
        Get
            Return miColor
        End Get
        Set(ByVal Value As Color)
            miColor = Value
        End Set
    End Property
    ''' <summary>
    ''' Style code passed to pintaEscala when drawing and saved as the "estilo" element.
    ''' </summary>
    Private _tipoEscala As Byte

    Public Property TipoEscala() As Byte
        Get
            Return _tipoEscala
        End Get
        Set(ByVal value As Byte)
            _tipoEscala = value
        End Set
    End Property

    ''' <summary>
    ''' The default and positional constructors set the graphic type to Escala; the copy constructor
    ''' calls copia instead.
    ''' </summary>
    Public Sub New()
        Tipo = clsMapa.TipoGrafico.Escala
    End Sub
    Public Sub New(ByVal miGrafiOri As clsGrafiEscala)
        Me.copia(miGrafiOri)
    End Sub
    ''' <summary>
    ''' Sets the base geometry and type, then the view, the style and the font. The font object is
    ''' kept as given, not duplicated.
    ''' </summary>
    Public Sub New(ByVal _X1 As Integer, ByVal _Y1 As Integer, ByVal _Ancho As Integer, ByVal _Alto As Integer, ByVal miGrafiV As clsGrafiVista, ByVal nTipoEscala As Byte, ByVal FuenteLetras As Font)
        MyBase.New(_X1, _Y1, _Ancho, _Alto, clsMapa.TipoGrafico.Escala)
        Me.miVistaG = miGrafiV
        TipoEscala = nTipoEscala
        Me.cambiaFuente(FuenteLetras)
    End Sub

    ''' <summary>
    ''' Builds a new font from its parts. If construction throws, for example with a size of 0, the
    ''' current font stays unchanged.
    ''' </summary>
    Public Sub cambiaFuente( _
          ByVal nombreFuente As String, _
          ByVal tamañoFuente As Integer, _
          ByVal estiloFuente As Drawing.FontStyle)

        Dim nuevaFuente As Drawing.Font
        Try
            nuevaFuente = New System.Drawing.Font(nombreFuente, tamañoFuente, estiloFuente)
            Me.miFuente = nuevaFuente
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Stores the caller's Font reference as is, so both sides share the same object.
    ''' </summary>
    Public Sub cambiaFuente( _
            ByVal nuevaFuente As Drawing.Font)

        Try
            Me.miFuente = nuevaFuente
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Copies the base properties and then the scale fields. The implicit cast throws
    ''' InvalidCastException if eseGrafi is another kind of graphic. The view and the font are
    ''' shared by reference, not duplicated.
    ''' </summary>
    Public Overrides Sub copia(ByVal eseGrafi As clsGrafiInfo)
        Me.copiaPropiedades(eseGrafi)
        Dim exG As clsGrafiEscala = eseGrafi

        Me.miVistaG = exG.miVistaG
        Me._tipoEscala = exG._tipoEscala
        Me.miFuente = exG.miFuente
        Me.miColor = exG.miColor
    End Sub

    ''' <summary>
    ''' Reads the scale settings after the base class has read its own part; a False from the base
    ''' stops here. cabecera is concatenated directly to each element name, so it must end with its
    ''' own separator. Any parse failure returns False, possibly after some fields have already been
    ''' set.
    ''' </summary>
    Public Overrides Function DeSerializaXML( _
                                             ByVal nVersion As Integer, _
                                             ByVal cabecera As String, _
                                             ByVal doc As System.Xml.XmlDocument) As Boolean
        Dim p As String
        Dim miNodo As Xml.XmlNode
        Dim nombreFuente As String
        Dim estiloFuente As FontStyle
        Dim sizeFuente As Single
        Dim miFuenteE As Drawing.Font

        Dim A As Integer
        Dim R As Integer
        Dim G As Integer
        Dim B As Integer


        p = cabecera : nombreFuente = ""

        Try
            If Not MyBase.DeSerializaXML(nVersion, cabecera, doc) Then
                Return False
            End If

            'origen
            miNodo = doc.SelectSingleNode(p & "origen")
            If Not miNodo Is Nothing Then
                ' The stored view IDE goes into Tag; miVistaG is not touched here.
                Me.Tag = CInt(miNodo.InnerXml)
            End If

            miNodo = doc.SelectSingleNode(p & "estilo")
            If Not miNodo Is Nothing Then
                ' The text converts implicitly to Byte, so a value above 255 or a non-numeric one
                ' throws and the method returns False.
                Me.TipoEscala = miNodo.InnerXml
            End If
            'FUENTE
            miNodo = doc.SelectSingleNode(p & "Font/nombre")
            If Not miNodo Is Nothing Then
                nombreFuente = miNodo.InnerXml
            End If
            miNodo = doc.SelectSingleNode(p & "Font/estilo")
            If Not miNodo Is Nothing Then
                estiloFuente = CInt(miNodo.InnerXml)
            End If

            miNodo = doc.SelectSingleNode(p & "Font/size")
            If Not miNodo Is Nothing Then
                sizeFuente = CSng(miNodo.InnerXml)
            End If
            ' Missing font nodes leave an empty name, size 0 and Regular style. Size 0 makes the
            ' Font constructor throw, so a scale saved without a font comes back as Arial 11.
            Try
                miFuenteE = New Font(nombreFuente, sizeFuente, estiloFuente)
            Catch ex As Exception
                miFuenteE = New Font("Arial", 11)
            End Try
            Me.miFuente = miFuenteE


            'COLOR
            miNodo = doc.SelectSingleNode(p & "Font/Color/A")
            If Not miNodo Is Nothing Then
                A = CInt(miNodo.InnerXml)
            End If
            miNodo = doc.SelectSingleNode(p & "Font/Color/R")
            If Not miNodo Is Nothing Then
                R = CInt(miNodo.InnerXml)
            End If
            miNodo = doc.SelectSingleNode(p & "Font/Color/G")
            If Not miNodo Is Nothing Then
                G = CInt(miNodo.InnerXml)
            End If
            miNodo = doc.SelectSingleNode(p & "Font/Color/B")
            If Not miNodo Is Nothing Then
                B = CInt(miNodo.InnerXml)
            End If
            Me.ColorFuente = Color.FromArgb(A, R, G, B)

            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Draws in canvas pixels and records where the bar landed in paper units. factor converts
    ''' paper units to pixels: with an 800-pixel canvas over a 200-unit paper it is 4, so X = 10
    ''' becomes 40 pixels.
    ''' </summary>
    Public Overrides Sub dibujar( _
      ByVal draw As System.Drawing.Graphics, _
      ByVal areaLienzo As RectangleF, _
      ByVal areaPapel As RectangleF)
        If Not Me.miVistaG Is Nothing Then
            Dim factor As Single
            Dim areagraficoPixels As System.Drawing.RectangleF

            Dim esteX As Single
            Dim esteY As Single
            Dim esteAncho As Single

            factor = areaLienzo.Width / areaPapel.Width
            esteX = Me.X * factor
            esteY = Me.Y * factor
            ' The width available to the bar comes from the view graphic's width, not from this
            ' graphic's own size.
            esteAncho = Me.miVistaG.Ancho * factor
            ' A view in no window shows its own rectangle fitted to the frame: the bar takes that scale.
            If miVistaG.Vista.Lienzo.Parent Is Nothing Then esteAncho = esteAncho * miVistaG.Vista.RecuadroActual.Ancho / miVistaG.Vista.GetRecuadroMapa(New RectangleF(0, 0, miVistaG.Ancho, miVistaG.Alto), TipoRecuadroVista.Actual).Ancho

            ' The pixel rectangle returned by pintaEscala, not the requested position, becomes
            ' this graphic's bounds below.
            areagraficoPixels = pintaEscala(miVistaG.Vista, draw, Me.TipoEscala, esteX, esteY, esteAncho, miFuente)

            'deshaciendo el factor en la escala
            factor = areaPapel.Width / areaLienzo.Width

            Me.xMin = areagraficoPixels.X * factor
            Me.yMin = areagraficoPixels.Y * factor
            Me.AnchoGrafico = areagraficoPixels.Width * factor

            Me.AltoGrafico = areagraficoPixels.Height * factor

        End If
    End Sub

    Public Overrides Function distancia(ByVal x As Single, ByVal y As Single) As Single

    End Function

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        Return MyBase.Equals(obj)
    End Function
    Public Overrides Function GetHashCode() As Integer
        Return MyBase.GetHashCode()
    End Function
    ''' <summary>
    ''' Hit test on the closed rectangle xMin..xMax by yMin..yMax, so a click exactly on an edge
    ''' counts as a hit.
    ''' </summary>
    Public Overrides Function identifica(ByVal x As Single, ByVal y As Single) As Boolean
        identifica = InterCerrado(Me.xMin, x, Me.xMax) And InterCerrado(Me.yMin, y, Me.yMax)
    End Function
    Public Overrides Function ToString() As String
        Return MyBase.ToString()
    End Function

    ''' <summary>
    ''' Writes the elements DeSerializaXML reads, with the same names and nesting: origen, estilo,
    ''' and a Font element holding nombre, estilo, size and a Color block. No enclosing element is
    ''' written here. GraficoVista must be set, since its IDE is the first value written.
    ''' </summary>
    Public Function Serializa(ByRef writer As Xml.XmlTextWriter) As Boolean

        writer.WriteElementString("origen", GraficoVista.IDE.ToString)

        writer.WriteElementString("estilo", TipoEscala.ToString)

        writer.WriteStartElement("Font")
        'nombre
        writer.WriteElementString("nombre", Fuente.Name)

        'estilo
        writer.WriteComment(Fuente.Style.ToString & " : {" & CInt(Fuente.Style).ToString & "}")
        writer.WriteElementString("estilo", CInt(Fuente.Style).ToString)
        'size
        writer.WriteElementString("size", Fuente.Size.ToString)
        Dim A As Integer
        Dim R As Integer
        Dim G As Integer
        Dim B As Integer
        ' Splits the packed ARGB integer into its four components for the Color element, which
        ' DeSerializaXML recombines with Color.FromArgb.
        color2ARGB(ColorFuente.ToArgb, A, R, G, B)

        writer.WriteStartElement("Color")
        writer.WriteElementString("A", A.ToString)
        writer.WriteElementString("R", R.ToString)
        writer.WriteElementString("G", G.ToString)
        writer.WriteElementString("B", B.ToString)
        ' The first WriteEndElement closes Color and the second closes Font, matching the
        ' Font/Color/A paths read back.
        writer.WriteEndElement()
        writer.WriteEndElement()
        Return True
    End Function
End Class
