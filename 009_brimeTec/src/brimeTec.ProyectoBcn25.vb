Imports funGene.modGeneral

Partial Public Module brimeTec

    ''' <summary>
    ''' Builds the default symbol list for a new 1:25,000 project. It holds 230 entries with ids 0
    ''' to 229: a hidden entry first, one entry per layer code, and a hidden "No Data" entry last.
    ''' Each call creates new objects, so a caller can edit the result without affecting later
    ''' calls.
    ''' </summary>
    Function nuevoProyectoPerso_bcn25() As ArrayList
        ' The list is an untyped ArrayList, so every reader has to cast each item back to
        ' funGDI.clsSimbolo.
        Dim listaSimb As ArrayList
        ' One variable serves every entry. Each New gives it a fresh object, and once that object
        ' is added the list holds the lasting reference. Pointing nSimb at the next object never
        ' changes an entry already stored.
        Dim nSimb As funGDI.clsSimbolo

        ' The list starts empty and only grows by Add, so its final order is exactly the order of
        ' the blocks below.
        listaSimb = New ArrayList

        ' id goes up by one just before each entry is created, and every entry is appended. That
        ' keeps each entry's id equal to its index in the list. Inserting, removing or moving a
        ' block renumbers every entry after it. For example, D1001 is id 1, D1609 is id 228 and
        ' "No Data" is id 229.
        Dim id As Integer = 0
        ' The hidden entry at index 0 keeps id 0 in use, so the first real layer code starts at id
        ' 1. Its colour is the same as D1264 and D1537, so colour alone cannot identify an entry.
        ' Every entry passes 0 as the third constructor argument and 1 as the fifth. FromArgb(255,
        ' r, g, b).ToArgb puts alpha in the top byte, so with alpha 255 every colour here is a
        ' negative Integer. For example, 255, 215, 0 gives &HFFFFD700, which is -10496.
        nSimb = New funGDI.clsSimbolo(id, "0", 0, Color.FromArgb(255, 192, 100, 72).ToArgb, 1)
        ' The text is set before the entry is added, so the entry is complete when it joins the
        ' list.
        nSimb.sTexto = "0"
        ' Only this entry and the closing "No Data" entry set Visible to False. Every other entry
        ' keeps whatever default clsSimbolo gives it.
        nSimb.Visible = False
        ' ArrayList.Add returns the index where the item lands, and the return value is ignored
        ' here. For this first Add that index is 0, which matches the id passed to the
        ' constructor. Every later Add also lands at the index equal to its id.
        listaSimb.Add(nSimb)
        ' Clearing nSimb drops only the local reference, and the entry already added stays in the
        ' list. Every block below repeats the same pattern: raise id, create, set the text, add,
        ' clear.
        nSimb = Nothing


        ' Each description starts with the layer code, and that code is the second constructor
        ' argument, so the two must be kept in step when an entry is edited.
        id = id + 1
        ' D1001 takes id 1 because the hidden entry already holds 0. Its colour, 255, 215, 0 at
        ' full alpha, is reused unchanged by D1265 (id 99) and D1601 (id 220), so a search by
        ' colour value finds three entries.
        nSimb = New funGDI.clsSimbolo(id, "D1001", 0, Color.FromArgb(255, 255, 215, 0).ToArgb, 1)
        nSimb.sTexto = "D1001 - Marco de hoja 25000"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        ' D1005 directly follows D1001 and gets id 2, since codes D1002 to D1004 have no entries
        ' here. Because id counts blocks rather than codes, gaps in the code sequence never leave
        ' gaps in the ids.
        nSimb = New funGDI.clsSimbolo(id, "D1005", 0, Color.FromArgb(255, 164, 160, 64).ToArgb, 1)
        nSimb.sTexto = "D1005 - Límite de Com. Autónoma"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        ' FromArgb(255, 244, 53, 240) packs to &HFFF435F0, which ToArgb stores as the Integer
        ' -772624 (the negative of &H000BCA10). This is the value the entry with id 3 carries.
        nSimb = New funGDI.clsSimbolo(id, "D1006", 0, Color.FromArgb(255, 244, 53, 240).ToArgb, 1)
        nSimb.sTexto = "D1006 - Límite de provincia"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        ' This colour, 189, 183, 106, returns for D1269 (id 103) and D1602 (id 221). Three entries
        ' in different code ranges therefore draw with the same value.
        nSimb = New funGDI.clsSimbolo(id, "D1007", 0, Color.FromArgb(255, 189, 183, 106).ToArgb, 1)
        nSimb.sTexto = "D1007 - Límite de municipio"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        ' D1008 (id 5) shares 247, 180, 103 with D1320 (id 127) and D1608 (id 227).
        nSimb = New funGDI.clsSimbolo(id, "D1008", 0, Color.FromArgb(255, 247, 180, 103).ToArgb, 1)
        nSimb.sTexto = "D1008 - Costa. Nivel medio del mar"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        ' D1009 is id 6. The next two blocks continue the run of single-step ids up to D1013 at id
        ' 10.
        nSimb = New funGDI.clsSimbolo(id, "D1009", 0, Color.FromArgb(255, 51, 88, 139).ToArgb, 1)
        ' The text has two spaces after the hyphen, as do D1010, D1110 and D1113. Splitting such a
        ' text on " - " leaves a leading space on the name part, for example " Margen de ría".
        nSimb.sTexto = "D1009 -  Margen de ría"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1010", 0, Color.FromArgb(255, 64, 32, 142).ToArgb, 1)
        nSimb.sTexto = "D1010 -  Margen de rambla"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1011", 0, Color.FromArgb(255, 238, 236, 32).ToArgb, 1)
        ' This text starts with a space, so the code is not at position 0. D1134, D1142, D1209,
        ' D1223, D1234, D1266, D1412 and D1458 start the same way. Any check that compares the
        ' start of sTexto with the code without trimming will not match these nine entries.
        nSimb.sTexto = " D1011 - Isla"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        ' D1012 is id 9. Its description holds a period inside the name part, so splitting on "."
        ' would cut it in the middle.
        nSimb = New funGDI.clsSimbolo(id, "D1012", 0, Color.FromArgb(255, 217, 79, 124).ToArgb, 1)
        nSimb.sTexto = "D1012 - Islas muy pequeñas. Islotes, secoll."
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        ' D1013 (id 10) uses 206, 194, 149, and D1414 (id 135) and D1609 (id 228) repeat it
        ' exactly.
        nSimb = New funGDI.clsSimbolo(id, "D1013", 0, Color.FromArgb(255, 206, 194, 149).ToArgb, 1)
        nSimb.sTexto = "D1013 - Perímetro de isla marítima"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        ' Round codes such as D1100, D1200, D1300, D1400, D1500 and D1600 get entries of their own
        ' like any other code. They take the next id in sequence, here 11.
        nSimb = New funGDI.clsSimbolo(id, "D1100", 0, Color.FromArgb(255, 95, 68, 139).ToArgb, 1)
        nSimb.sTexto = "D1100 - Hidrografía"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        ' D1101 (id 12), D1102 (id 13) and D1103 (id 15) all use the description "Ríos". Only the
        ' code argument and the code prefix in sTexto tell them apart.
        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1101", 0, Color.FromArgb(255, 156, 26, 17).ToArgb, 1)
        nSimb.sTexto = "D1101 - Ríos"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1102", 0, Color.FromArgb(255, 28, 112, 145).ToArgb, 1)
        nSimb.sTexto = "D1102 - Ríos"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        ' D1104 is added before D1103, so D1104 gets id 14 and D1103 gets id 15. Ids follow the
        ' order of the blocks, not the numeric code, so a code-to-id mapping cannot be worked out
        ' by sorting codes.
        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1104", 0, Color.FromArgb(255, 67, 160, 161).ToArgb, 1)
        nSimb.sTexto = "D1104 - Margen de río permanente"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        ' Moving this block above D1104 would swap ids 14 and 15. Any data that already stores
        ' those ids would then point at the other layer.
        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1103", 0, Color.FromArgb(255, 213, 137, 95).ToArgb, 1)
        nSimb.sTexto = "D1103 - Ríos"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        ' D1105 gets id 16 because the two swapped blocks above have already used 14 and 15. From
        ' here the order by code and the order by id agree again until D1123.
        nSimb = New funGDI.clsSimbolo(id, "D1105", 0, Color.FromArgb(255, 66, 138, 87).ToArgb, 1)
        nSimb.sTexto = "D1105 - Margen de río no permanente"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        ' D1107 is id 17. Its colour, 205, 155, 28, is reused by D1415 (id 136). D1106 has no
        ' entry, so D1105 and D1107 sit on neighbouring ids.
        nSimb = New funGDI.clsSimbolo(id, "D1107", 0, Color.FromArgb(255, 205, 155, 28).ToArgb, 1)
        nSimb.sTexto = "D1107 - Eje de río no permanente"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        ' D1108 has no entry either. D1109 therefore follows D1107 at id 18.
        nSimb = New funGDI.clsSimbolo(id, "D1109", 0, Color.FromArgb(255, 57, 162, 167).ToArgb, 1)
        nSimb.sTexto = "D1109 - Ríos y rías de 2ª y lagunas > 100 ha"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1110", 0, Color.FromArgb(255, 208, 137, 51).ToArgb, 1)
        nSimb.sTexto = "D1110 -  Ríos y rías de 3ª"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        ' The left and right pairs here keep code order: D1111 is id 20, D1112 is id 21, D1113 is
        ' id 22 and D1114 is id 23. The reservoir line pair further down is the reverse case.
        nSimb = New funGDI.clsSimbolo(id, "D1111", 0, Color.FromArgb(255, 251, 87, 111).ToArgb, 1)
        nSimb.sTexto = "D1111 - Curso continuo (izquierda)"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        ' With full alpha, 48, 48, 255 packs to &HFF3030FF. As a signed Integer that is -13618945,
        ' the negative of &H00CFCF01.
        nSimb = New funGDI.clsSimbolo(id, "D1112", 0, Color.FromArgb(255, 48, 48, 255).ToArgb, 1)
        nSimb.sTexto = "D1112 - Curso continuo (derecha)"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1113", 0, Color.FromArgb(255, 2, 153, 51).ToArgb, 1)
        nSimb.sTexto = "D1113 -  Curso discontinuo (izquierda)"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1114", 0, Color.FromArgb(255, 5, 53, 138).ToArgb, 1)
        nSimb.sTexto = "D1114 - Curso discontinuo (derecha)"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        ' D1115 is id 24. It is the last of the hydrography entries whose text mentions an island.
        nSimb = New funGDI.clsSimbolo(id, "D1115", 0, Color.FromArgb(255, 252, 33, 30).ToArgb, 1)
        nSimb.sTexto = "D1115 - Perímetro de isla fluvial"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1116", 0, Color.FromArgb(255, 118, 140, 56).ToArgb, 1)
        nSimb.sTexto = "D1116 - Eje de arroyo caudal mínimo"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        ' D1117 (id 26) uses 240, 230, 140, and D1417 (id 138) has the same value.
        nSimb = New funGDI.clsSimbolo(id, "D1117", 0, Color.FromArgb(255, 240, 230, 140).ToArgb, 1)
        nSimb.sTexto = "D1117 - Eje de afluente menos caudal"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        ' D1118 (id 27) shares 167, 175, 93 with D1418 (id 139).
        nSimb = New funGDI.clsSimbolo(id, "D1118", 0, Color.FromArgb(255, 167, 175, 93).ToArgb, 1)
        nSimb.sTexto = "D1118 - Margen de embalse"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        ' D1119 is id 28. The three reservoir size entries that follow take ids 28 to 30 in the
        ' order their blocks appear.
        nSimb = New funGDI.clsSimbolo(id, "D1119", 0, Color.FromArgb(255, 219, 211, 3).ToArgb, 1)
        nSimb.sTexto = "D1119 - Embalses > 10 ha."
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1120", 0, Color.FromArgb(255, 224, 43, 169).ToArgb, 1)
        nSimb.sTexto = "D1120 - Embalses de 10 a 100 ha"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1121", 0, Color.FromArgb(255, 86, 129, 35).ToArgb, 1)
        nSimb.sTexto = "D1121 - Embalses de 100 a 1000 ha"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        ' The same applies here: D1123 comes before D1122, so D1123 is id 31 and D1122 is id 32.
        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1123", 0, Color.FromArgb(255, 96, 128, 40).ToArgb, 1)
        nSimb.sTexto = "D1123 - Línea de embalse (derecha)"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        ' Swapping this block with the one above would exchange ids 31 and 32.
        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1122", 0, Color.FromArgb(255, 138, 72, 6).ToArgb, 1)
        nSimb.sTexto = "D1122 - Línea de embalse (izquierda)"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        ' D1124 (id 33) uses 192, 144, 87, which D1421 (id 142) repeats.
        nSimb = New funGDI.clsSimbolo(id, "D1124", 0, Color.FromArgb(255, 192, 144, 87).ToArgb, 1)
        nSimb.sTexto = "D1124 - Margen de laguna permanente"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        ' D1125 (id 34) shares 139, 68, 18 with D1422 (id 143).
        nSimb = New funGDI.clsSimbolo(id, "D1125", 0, Color.FromArgb(255, 139, 68, 18).ToArgb, 1)
        nSimb.sTexto = "D1125 - Margen de laguna no permanente"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1126", 0, Color.FromArgb(255, 104, 117, 217).ToArgb, 1)
        nSimb.sTexto = "D1126 - Canal doble"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1127", 0, Color.FromArgb(255, 89, 162, 233).ToArgb, 1)
        nSimb.sTexto = "D1127 - Canal de una línea"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        ' D1128 has no entry. D1127 at id 36 and D1129 at id 37 are therefore neighbours despite
        ' the skipped code.
        nSimb = New funGDI.clsSimbolo(id, "D1129", 0, Color.FromArgb(255, 35, 163, 165).ToArgb, 1)
        nSimb.sTexto = "D1129 - Borde de canal > 3m."
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1130", 0, Color.FromArgb(255, 60, 171, 35).ToArgb, 1)
        nSimb.sTexto = "D1130 - Canales y acequias de 1 a 3 m."
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1131", 0, Color.FromArgb(255, 59, 62, 131).ToArgb, 1)
        nSimb.sTexto = "D1131 - Canales y acequias < 1m."
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        ' D1132 (id 40) uses 172, 149, 0, the same value as D1427 (id 148).
        nSimb = New funGDI.clsSimbolo(id, "D1132", 0, Color.FromArgb(255, 172, 149, 0).ToArgb, 1)
        ' There is no space before the hyphen here. A split on " - " finds no separator in this
        ' text and returns it whole.
        nSimb.sTexto = "D1132- Eje de canal < 3 m."
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        ' D1133 (id 41) and D1428 (id 149) share 104, 139, 104.
        nSimb = New funGDI.clsSimbolo(id, "D1133", 0, Color.FromArgb(255, 104, 139, 104).ToArgb, 1)
        nSimb.sTexto = "D1133 - Acequia"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        ' D1134 (id 42) shares 139, 104, 19 with D1429 (id 150). Its text also carries the leading
        ' space noted at D1011.
        nSimb = New funGDI.clsSimbolo(id, "D1134", 0, Color.FromArgb(255, 139, 104, 19).ToArgb, 1)
        nSimb.sTexto = " D1134 - Puente > 4 m de altura"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        ' D1135 (id 43) and D1433 (id 154) both use 139, 139, 0.
        nSimb = New funGDI.clsSimbolo(id, "D1135", 0, Color.FromArgb(255, 139, 139, 0).ToArgb, 1)
        nSimb.sTexto = "D1135 - Pontón < 4m. de altura y 2 m.  largo"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1136", 0, Color.FromArgb(255, 224, 5, 47).ToArgb, 1)
        nSimb.sTexto = "D1136 - Depuradora"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1137", 0, Color.FromArgb(255, 87, 11, 127).ToArgb, 1)
        nSimb.sTexto = "D1137 - Estanque/Piscina"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1138", 0, Color.FromArgb(255, 49, 129, 155).ToArgb, 1)
        nSimb.sTexto = "D1138 - Depósito de agua"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1139", 0, Color.FromArgb(255, 11, 143, 22).ToArgb, 1)
        nSimb.sTexto = "D1139 - Sifón"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        ' D1140 is id 48. FromArgb(255, 162, 113, 240) gives &HFFA271F0, stored as -6131216.
        nSimb = New funGDI.clsSimbolo(id, "D1140", 0, Color.FromArgb(255, 162, 113, 240).ToArgb, 1)
        nSimb.sTexto = "D1140 - Pozo"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1141", 0, Color.FromArgb(255, 52, 153, 71).ToArgb, 1)
        nSimb.sTexto = "D1141 - Drenaje"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1142", 0, Color.FromArgb(255, 163, 63, 254).ToArgb, 1)
        nSimb.sTexto = " D1142 - Fuente, manantial"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        ' D1143 (id 51) uses 254, 250, 194, which D1435 (id 156) repeats.
        nSimb = New funGDI.clsSimbolo(id, "D1143", 0, Color.FromArgb(255, 254, 250, 194).ToArgb, 1)
        nSimb.sTexto = "D1143 - Símbolos hidrológicos"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1144", 0, Color.FromArgb(255, 175, 93, 78).ToArgb, 1)
        nSimb.sTexto = "D1144 - Salinas"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        ' D1200 opens the next code range at id 53. The previous range ended at D1144 with id 52,
        ' so ids stay consecutive across the jump in codes.
        nSimb = New funGDI.clsSimbolo(id, "D1200", 0, Color.FromArgb(255, 51, 194, 251).ToArgb, 1)
        nSimb.sTexto = "D1200 - Comunicaciones"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1201", 0, Color.FromArgb(255, 130, 203, 55).ToArgb, 1)
        nSimb.sTexto = "D1201 - Autopista"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        ' A zero red byte still leaves the value negative, because alpha fills the top byte.
        ' &HFF00A286 is -16735610.
        nSimb = New funGDI.clsSimbolo(id, "D1202", 0, Color.FromArgb(255, 0, 162, 134).ToArgb, 1)
        nSimb.sTexto = "D1202 - Autopista de peaje"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1203", 0, Color.FromArgb(255, 215, 33, 103).ToArgb, 1)
        nSimb.sTexto = "D1203 - Autopista de peaje. Ramal"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1204", 0, Color.FromArgb(255, 38, 220, 43).ToArgb, 1)
        nSimb.sTexto = "D1204 - Autopista de peaje enlace-raq."
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1205", 0, Color.FromArgb(255, 220, 179, 18).ToArgb, 1)
        nSimb.sTexto = "D1205 - Autopista peaje túnel"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1206", 0, Color.FromArgb(255, 75, 169, 155).ToArgb, 1)
        nSimb.sTexto = "D1206 - Autopista peaje oculta"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1207", 0, Color.FromArgb(255, 233, 56, 221).ToArgb, 1)
        nSimb.sTexto = "D1207 - Eje autopista de peaje"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1208", 0, Color.FromArgb(255, 167, 42, 61).ToArgb, 1)
        nSimb.sTexto = "D1208 - Eje autopista peaje oculta"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1209", 0, Color.FromArgb(255, 185, 221, 110).ToArgb, 1)
        nSimb.sTexto = " D1209 - Eje autopista peaje túnel"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        ' Codes D1210 to D1219 have no entries. D1209 at id 62 is followed directly by D1220 at id
        ' 63.
        nSimb = New funGDI.clsSimbolo(id, "D1220", 0, Color.FromArgb(255, 94, 151, 24).ToArgb, 1)
        nSimb.sTexto = "D1220 - Autopista libre"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1221", 0, Color.FromArgb(255, 113, 152, 59).ToArgb, 1)
        nSimb.sTexto = "D1221 - Autopista libre oculta"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1222", 0, Color.FromArgb(255, 135, 81, 19).ToArgb, 1)
        nSimb.sTexto = "D1222 - Autovía"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1223", 0, Color.FromArgb(255, 181, 87, 74).ToArgb, 1)
        nSimb.sTexto = " D1223 - Autovía ramal"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1224", 0, Color.FromArgb(255, 235, 189, 49).ToArgb, 1)
        nSimb.sTexto = "D1224 - Autovía enlace-raq."
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1225", 0, Color.FromArgb(255, 136, 65, 144).ToArgb, 1)
        nSimb.sTexto = "D1225 - Autovía oculta"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1226", 0, Color.FromArgb(255, 64, 34, 234).ToArgb, 1)
        nSimb.sTexto = "D1226 - Autovía en construcción"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1230", 0, Color.FromArgb(255, 77, 140, 200).ToArgb, 1)
        nSimb.sTexto = "D1230 - Autonómica 1ª"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1231", 0, Color.FromArgb(255, 14, 108, 150).ToArgb, 1)
        nSimb.sTexto = "D1231 - Autonómica 1ª oculta"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        ' D1232 (id 72) shares 189, 175, 86 with D1436 (id 157).
        nSimb = New funGDI.clsSimbolo(id, "D1232", 0, Color.FromArgb(255, 189, 175, 86).ToArgb, 1)
        nSimb.sTexto = "D1232 - Autonómica 2ª"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        ' D1233 (id 73) and D1437 (id 158) both use 219, 205, 0.
        nSimb = New funGDI.clsSimbolo(id, "D1233", 0, Color.FromArgb(255, 219, 205, 0).ToArgb, 1)
        nSimb.sTexto = "D1233 - Autonómica 2ª oculta"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1234", 0, Color.FromArgb(255, 125, 11, 254).ToArgb, 1)
        nSimb.sTexto = " D1234 - Nº autopista, v.ctra. nnal. y aut. 1ª2ª"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        ' D1235 (id 75) uses 254, 233, 197, the same as D1445 (id 166).
        nSimb = New funGDI.clsSimbolo(id, "D1235", 0, Color.FromArgb(255, 254, 233, 197).ToArgb, 1)
        nSimb.sTexto = "D1235 - Autonómica 3ª"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1236", 0, Color.FromArgb(255, 229, 154, 111).ToArgb, 1)
        nSimb.sTexto = "D1236 - Autonómica 3ª túnel"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        ' D1237 (id 77) shares 255, 199, 174 with D1450 (id 171).
        nSimb = New funGDI.clsSimbolo(id, "D1237", 0, Color.FromArgb(255, 255, 199, 174).ToArgb, 1)
        nSimb.sTexto = "D1237 - Autonómica 3ª oculta"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        ' D1238 (id 78) and D1451 (id 172) use the same 165, 181, 84.
        nSimb = New funGDI.clsSimbolo(id, "D1238", 0, Color.FromArgb(255, 165, 181, 84).ToArgb, 1)
        nSimb.sTexto = "D1238 - Autonómica 3ª enlace raqueta"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1239", 0, Color.FromArgb(255, 19, 190, 156).ToArgb, 1)
        nSimb.sTexto = "D1239 - Nº ctra. autonómica 3º orden"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1240", 0, Color.FromArgb(255, 43, 75, 223).ToArgb, 1)
        nSimb.sTexto = "D1240 - Estación de servicio"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1241", 0, Color.FromArgb(255, 135, 45, 14).ToArgb, 1)
        nSimb.sTexto = "D1241 - Enlace/raqueta"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        ' D1242 (id 82) shares 218, 102, 0 with D1452 (id 173). The next entry, D1243, shares its
        ' colour with D1453, so both pairs repeat in the same order.
        nSimb = New funGDI.clsSimbolo(id, "D1242", 0, Color.FromArgb(255, 218, 102, 0).ToArgb, 1)
        nSimb.sTexto = "D1242 - R.i.g.e"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1243", 0, Color.FromArgb(255, 228, 160, 0).ToArgb, 1)
        nSimb.sTexto = "D1243 - R.i.g.e. enlace/raqueta"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1244", 0, Color.FromArgb(255, 29, 162, 162).ToArgb, 1)
        nSimb.sTexto = "D1244 - R.i.g.e. en construcción"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1245", 0, Color.FromArgb(255, 33, 60, 230).ToArgb, 1)
        nSimb.sTexto = "D1245 - R.i.g.e. túnel"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        ' D1246 (id 86) uses 246, 210, 178, which D1455 (id 175) repeats.
        nSimb = New funGDI.clsSimbolo(id, "D1246", 0, Color.FromArgb(255, 246, 210, 178).ToArgb, 1)
        ' This text writes the abbreviation with a comma where D1243 to D1245 use dots. A search
        ' for the dotted form would not find this entry.
        nSimb.sTexto = "D1246 - R,i.g.e. oculta"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1247", 0, Color.FromArgb(255, 41, 93, 179).ToArgb, 1)
        nSimb.sTexto = "D1247 - Carretera"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1248", 0, Color.FromArgb(255, 166, 80, 124).ToArgb, 1)
        nSimb.sTexto = "D1248 - Carretera abandonada"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1249", 0, Color.FromArgb(255, 29, 152, 24).ToArgb, 1)
        nSimb.sTexto = "D1249 - Puertos de carretera restantes"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1250", 0, Color.FromArgb(255, 106, 24, 189).ToArgb, 1)
        nSimb.sTexto = "D1250 - Salidas de carreteras y fc"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1251", 0, Color.FromArgb(255, 62, 216, 253).ToArgb, 1)
        nSimb.sTexto = "D1251 - Boca de túnel"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1252", 0, Color.FromArgb(255, 144, 1, 111).ToArgb, 1)
        nSimb.sTexto = "D1252 - Kilom. ctra/fc. Volta. linea eléctrica"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1253", 0, Color.FromArgb(255, 149, 43, 88).ToArgb, 1)
        nSimb.sTexto = "D1253 - Collados pasos de mont. resto sin car."
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        ' D1253 was id 93 and codes D1254 to D1259 have no entries, so D1260 is id 94. Its colour,
        ' 114, 130, 36, reappears at D1461 (id 181).
        nSimb = New funGDI.clsSimbolo(id, "D1260", 0, Color.FromArgb(255, 114, 130, 36).ToArgb, 1)
        nSimb.sTexto = "D1260 - Pista"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1261", 0, Color.FromArgb(255, 129, 130, 11).ToArgb, 1)
        nSimb.sTexto = "D1261 - Pista túnel"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        ' D1262 (id 96) shares 176, 185, 131 with D1536 (id 212).
        nSimb = New funGDI.clsSimbolo(id, "D1262", 0, Color.FromArgb(255, 176, 185, 131).ToArgb, 1)
        nSimb.sTexto = "D1262 - Pista oculta"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1263", 0, Color.FromArgb(255, 28, 178, 189).ToArgb, 1)
        nSimb.sTexto = "D1263 - Caminos y vías pecuarias"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        ' D1264 (id 98) has the same colour as the hidden id 0 entry and D1537 (id 213). Colours
        ' are reused across the list and are not a key.
        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1264", 0, Color.FromArgb(255, 192, 100, 72).ToArgb, 1)
        nSimb.sTexto = "D1264 - Camino"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        ' D1265 (id 99) has the same colour as D1001 (id 1) and D1601 (id 220).
        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1265", 0, Color.FromArgb(255, 255, 215, 0).ToArgb, 1)
        nSimb.sTexto = "D1265 - Vía pecuaria (antes de simb.)"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1266", 0, Color.FromArgb(255, 154, 57, 70).ToArgb, 1)
        nSimb.sTexto = " D1266 - Camino túnel"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1267", 0, Color.FromArgb(255, 17, 183, 243).ToArgb, 1)
        nSimb.sTexto = "D1267 - Camino oculto"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1268", 0, Color.FromArgb(255, 177, 169, 32).ToArgb, 1)
        nSimb.sTexto = "D1268 - Cañada"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1269", 0, Color.FromArgb(255, 189, 183, 106).ToArgb, 1)
        nSimb.sTexto = "D1269 - Senda"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1270", 0, Color.FromArgb(255, 154, 24, 42).ToArgb, 1)
        nSimb.sTexto = "D1270 - Cortafuegos"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1271", 0, Color.FromArgb(255, 88, 72, 154).ToArgb, 1)
        nSimb.sTexto = "D1271 - Calzada romana"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1272", 0, Color.FromArgb(255, 215, 85, 94).ToArgb, 1)
        nSimb.sTexto = "D1272 - Travesía"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        ' D1300 is id 107. The rail entries that follow run in code order up to D1320 at id 127.
        nSimb = New funGDI.clsSimbolo(id, "D1300", 0, Color.FromArgb(255, 185, 78, 156).ToArgb, 1)
        nSimb.sTexto = "D1300 - Ferrocarriles"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        ' FromArgb(255, 250, 3, 33) gives &HFFFA0321, which is stored as -392415.
        nSimb = New funGDI.clsSimbolo(id, "D1301", 0, Color.FromArgb(255, 250, 3, 33).ToArgb, 1)
        nSimb.sTexto = "D1301 - Fc única normal"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1302", 0, Color.FromArgb(255, 224, 93, 255).ToArgb, 1)
        nSimb.sTexto = "D1302 - Fc única normal túnel"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1303", 0, Color.FromArgb(255, 3, 119, 174).ToArgb, 1)
        nSimb.sTexto = "D1303 - Fc única normal oculto"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1304", 0, Color.FromArgb(255, 191, 47, 173).ToArgb, 1)
        nSimb.sTexto = "D1304 - Fc única normal electrificado"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1305", 0, Color.FromArgb(255, 140, 93, 48).ToArgb, 1)
        nSimb.sTexto = "D1305 - Fc única normal electrificado túnel"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1306", 0, Color.FromArgb(255, 100, 242, 245).ToArgb, 1)
        nSimb.sTexto = "D1306 - Fc única estrecho"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1307", 0, Color.FromArgb(255, 66, 241, 236).ToArgb, 1)
        nSimb.sTexto = "D1307 - Fc única estrecho oculto"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1308", 0, Color.FromArgb(255, 138, 199, 58).ToArgb, 1)
        nSimb.sTexto = "D1308 - Fc única estrecho electrificado"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1309", 0, Color.FromArgb(255, 123, 246, 60).ToArgb, 1)
        nSimb.sTexto = "D1309 - Fc única estrecho electrificado túnel"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1310", 0, Color.FromArgb(255, 48, 207, 153).ToArgb, 1)
        nSimb.sTexto = "D1310 - Fc doble"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1311", 0, Color.FromArgb(255, 44, 143, 187).ToArgb, 1)
        nSimb.sTexto = "D1311 - Fc doble normal"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1312", 0, Color.FromArgb(255, 68, 238, 113).ToArgb, 1)
        nSimb.sTexto = "D1312 - Fc doble normal oculto"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1313", 0, Color.FromArgb(255, 129, 27, 208).ToArgb, 1)
        nSimb.sTexto = "D1313 - Fc doble normal electrificado"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1314", 0, Color.FromArgb(255, 38, 128, 54).ToArgb, 1)
        nSimb.sTexto = "D1314 - Fc doble normal electrificado túnel"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1315", 0, Color.FromArgb(255, 132, 35, 240).ToArgb, 1)
        nSimb.sTexto = "D1315 - Fc doble estrecho"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1316", 0, Color.FromArgb(255, 141, 194, 75).ToArgb, 1)
        nSimb.sTexto = "D1316 - Fc en construcción"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1317", 0, Color.FromArgb(255, 245, 167, 102).ToArgb, 1)
        nSimb.sTexto = "D1317 - Fc abandonado o desmantelado"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1318", 0, Color.FromArgb(255, 72, 121, 180).ToArgb, 1)
        nSimb.sTexto = "D1318 - Estación de ferrocarril"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1319", 0, Color.FromArgb(255, 58, 45, 170).ToArgb, 1)
        nSimb.sTexto = "D1319 - Vías en estación de ferrocarril"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1320", 0, Color.FromArgb(255, 247, 180, 103).ToArgb, 1)
        nSimb.sTexto = "D1320 - Símbolos comunicaciones"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        ' D1399 sits between D1320 (id 127) and D1400 (id 129) and takes id 128. Its code is far
        ' from its neighbours' codes, but its id is not.
        nSimb = New funGDI.clsSimbolo(id, "D1399", 0, Color.FromArgb(255, 72, 170, 75).ToArgb, 1)
        nSimb.sTexto = "D1399 - Pasarela"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1400", 0, Color.FromArgb(255, 81, 119, 198).ToArgb, 1)
        nSimb.sTexto = "D1400 - Pistas de aeropuerto"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1401", 0, Color.FromArgb(255, 250, 89, 102).ToArgb, 1)
        nSimb.sTexto = "D1401 - Construcciones"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        ' Codes D1402 to D1409 have no entries. D1401 at id 130 is followed by D1410 at id 131.
        nSimb = New funGDI.clsSimbolo(id, "D1410", 0, Color.FromArgb(255, 157, 80, 23).ToArgb, 1)
        nSimb.sTexto = "D1410 - Zona urbana"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1411", 0, Color.FromArgb(255, 12, 93, 234).ToArgb, 1)
        nSimb.sTexto = "D1411 - Zona industrial"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1412", 0, Color.FromArgb(255, 128, 150, 54).ToArgb, 1)
        nSimb.sTexto = " D1412 - Zona deportiva"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1413", 0, Color.FromArgb(255, 63, 195, 195).ToArgb, 1)
        nSimb.sTexto = "D1413 - Agrupación de edificios"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1414", 0, Color.FromArgb(255, 206, 194, 149).ToArgb, 1)
        nSimb.sTexto = "D1414 - Perímetro en ruinas"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1415", 0, Color.FromArgb(255, 205, 155, 28).ToArgb, 1)
        nSimb.sTexto = "D1415 - Edificio aislado"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1416", 0, Color.FromArgb(255, 79, 54, 140).ToArgb, 1)
        nSimb.sTexto = "D1416 - Edificio aislado singular"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1417", 0, Color.FromArgb(255, 240, 230, 140).ToArgb, 1)
        nSimb.sTexto = "D1417 - Edificio singular z.u."
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1418", 0, Color.FromArgb(255, 167, 175, 93).ToArgb, 1)
        nSimb.sTexto = "D1418 - Edificio en z.u."
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1419", 0, Color.FromArgb(255, 130, 14, 129).ToArgb, 1)
        nSimb.sTexto = "D1419 - Monum. edif. interes en interior z.u."
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1420", 0, Color.FromArgb(255, 166, 67, 54).ToArgb, 1)
        nSimb.sTexto = "D1420 - Edif. aisla. casas"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1421", 0, Color.FromArgb(255, 192, 144, 87).ToArgb, 1)
        nSimb.sTexto = "D1421 - Nave agro-industrial"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1422", 0, Color.FromArgb(255, 139, 68, 18).ToArgb, 1)
        nSimb.sTexto = "D1422 - Recinto reservado, puente sobre agua."
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1423", 0, Color.FromArgb(255, 79, 8, 217).ToArgb, 1)
        nSimb.sTexto = "D1423 - Entid. colec. parroquia concejo"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        ' D1424 (id 145) and D1425 (id 146) have the same description. Only their codes differ.
        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1424", 0, Color.FromArgb(255, 27, 162, 43).ToArgb, 1)
        nSimb.sTexto = "D1424 - Entid. sing. aldea"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1425", 0, Color.FromArgb(255, 52, 152, 53).ToArgb, 1)
        nSimb.sTexto = "D1425 - Entid. sing. aldea"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1426", 0, Color.FromArgb(255, 53, 70, 248).ToArgb, 1)
        nSimb.sTexto = "D1426 - Reserva de olivar y terreno claro"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1427", 0, Color.FromArgb(255, 172, 149, 0).ToArgb, 1)
        nSimb.sTexto = "D1427 - Contorno de parque o jardín"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1428", 0, Color.FromArgb(255, 104, 139, 104).ToArgb, 1)
        nSimb.sTexto = "D1428 - Aparcamiento"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1429", 0, Color.FromArgb(255, 139, 104, 19).ToArgb, 1)
        nSimb.sTexto = "D1429 - Tapia o muro"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1430", 0, Color.FromArgb(255, 206, 54, 11).ToArgb, 1)
        nSimb.sTexto = "D1430 - Tapia o muro (patill. patt. 1995)"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1431", 0, Color.FromArgb(255, 18, 166, 147).ToArgb, 1)
        nSimb.sTexto = "D1431 - Geom. original. alinea. arboles"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1432", 0, Color.FromArgb(255, 47, 188, 53).ToArgb, 1)
        nSimb.sTexto = "D1432 - Agrup. diver. otr. urban. barri. polig."
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1433", 0, Color.FromArgb(255, 139, 139, 0).ToArgb, 1)
        nSimb.sTexto = "D1433 - Contorno de terreno deportivo"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1434", 0, Color.FromArgb(255, 175, 12, 44).ToArgb, 1)
        nSimb.sTexto = "D1434 - Ruinas de inter. histórico"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1435", 0, Color.FromArgb(255, 254, 250, 194).ToArgb, 1)
        nSimb.sTexto = "D1435 - Solar"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1436", 0, Color.FromArgb(255, 189, 175, 86).ToArgb, 1)
        nSimb.sTexto = "D1436 - Patio"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1437", 0, Color.FromArgb(255, 219, 205, 0).ToArgb, 1)
        nSimb.sTexto = "D1437 - Alambrada"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1438", 0, Color.FromArgb(255, 225, 24, 127).ToArgb, 1)
        nSimb.sTexto = "D1438 - Patio de edif. de interes"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1439", 0, Color.FromArgb(255, 233, 96, 17).ToArgb, 1)
        nSimb.sTexto = "D1439 - Calle"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1440", 0, Color.FromArgb(255, 175, 47, 159).ToArgb, 1)
        nSimb.sTexto = "D1440 - Cementerio"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1441", 0, Color.FromArgb(255, 154, 252, 104).ToArgb, 1)
        nSimb.sTexto = "D1441 - Castillo"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1442", 0, Color.FromArgb(255, 210, 60, 172).ToArgb, 1)
        nSimb.sTexto = "D1442 - Ermita"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1443", 0, Color.FromArgb(255, 54, 111, 139).ToArgb, 1)
        nSimb.sTexto = "D1443 - Edificio religiono"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1444", 0, Color.FromArgb(255, 237, 70, 216).ToArgb, 1)
        nSimb.sTexto = "D1444 - Silo"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1445", 0, Color.FromArgb(255, 254, 233, 197).ToArgb, 1)
        nSimb.sTexto = "D1445 - Piscifactoría"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1446", 0, Color.FromArgb(255, 231, 162, 33).ToArgb, 1)
        nSimb.sTexto = "D1446 - Presa de hormigón"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1447", 0, Color.FromArgb(255, 193, 241, 58).ToArgb, 1)
        nSimb.sTexto = "D1447 - Presa de tierra"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        ' A zero red byte with blue near full gives &HFF0011EF, stored as -16772625.
        nSimb = New funGDI.clsSimbolo(id, "D1448", 0, Color.FromArgb(255, 0, 17, 239).ToArgb, 1)
        nSimb.sTexto = "D1448 - Alcantarilla"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1449", 0, Color.FromArgb(255, 129, 250, 75).ToArgb, 1)
        nSimb.sTexto = "D1449 - Depósito general"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1450", 0, Color.FromArgb(255, 255, 199, 174).ToArgb, 1)
        nSimb.sTexto = "D1450 - Conducción de combustible superficial"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1451", 0, Color.FromArgb(255, 165, 181, 84).ToArgb, 1)
        nSimb.sTexto = "D1451 - Conducción de combustible subterránea"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1452", 0, Color.FromArgb(255, 218, 102, 0).ToArgb, 1)
        nSimb.sTexto = "D1452 - Tubería superficial"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1453", 0, Color.FromArgb(255, 228, 160, 0).ToArgb, 1)
        nSimb.sTexto = "D1453 - Tubería subterránea"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        ' D1454 has no entry. D1453 at id 174 and D1455 at id 175 are adjacent, so a code-to-id
        ' table cannot assume one id per code number.
        nSimb = New funGDI.clsSimbolo(id, "D1455", 0, Color.FromArgb(255, 246, 210, 178).ToArgb, 1)
        nSimb.sTexto = "D1455 - Línea eléctrica > 110 kv"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1456", 0, Color.FromArgb(255, 168, 12, 47).ToArgb, 1)
        nSimb.sTexto = "D1456 - Línea eléctrica < 110 kv"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1457", 0, Color.FromArgb(255, 4, 115, 133).ToArgb, 1)
        nSimb.sTexto = "D1457 - Transformador"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1458", 0, Color.FromArgb(255, 81, 165, 164).ToArgb, 1)
        nSimb.sTexto = " D1458 - Subestación transformadora"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1459", 0, Color.FromArgb(255, 164, 9, 229).ToArgb, 1)
        nSimb.sTexto = "D1459 - Constr. sing. puentes"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1460", 0, Color.FromArgb(255, 216, 240, 23).ToArgb, 1)
        nSimb.sTexto = "D1460 - Texto informativo"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1461", 0, Color.FromArgb(255, 114, 130, 36).ToArgb, 1)
        nSimb.sTexto = "D1461 - Topónimos puntuales"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1462", 0, Color.FromArgb(255, 6, 137, 158).ToArgb, 1)
        nSimb.sTexto = "D1462 - Símbolos construcciones"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        ' D1500 takes id 183, right after D1462 at id 182.
        nSimb = New funGDI.clsSimbolo(id, "D1500", 0, Color.FromArgb(255, 130, 113, 53).ToArgb, 1)
        nSimb.sTexto = "D1500 - Comarcas men. y grandes parajes de 1ª"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1501", 0, Color.FromArgb(255, 67, 154, 151).ToArgb, 1)
        nSimb.sTexto = "D1501 - Comarcas men. y grandes parajes de 2ª"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1502", 0, Color.FromArgb(255, 210, 172, 89).ToArgb, 1)
        nSimb.sTexto = "D1502 - Comarcas men. y grandes parajes de 3ª"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1503", 0, Color.FromArgb(255, 220, 188, 57).ToArgb, 1)
        nSimb.sTexto = "D1503 - Capital de t.m. > 100.000 hab."
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1504", 0, Color.FromArgb(255, 149, 12, 33).ToArgb, 1)
        nSimb.sTexto = "D1504 - Capital de t.m. 100.000-50.000 hab."
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1505", 0, Color.FromArgb(255, 131, 29, 49).ToArgb, 1)
        nSimb.sTexto = "D1505 - Capital de t.m. 50.000 - 10.000 hab."
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1506", 0, Color.FromArgb(255, 193, 74, 48).ToArgb, 1)
        nSimb.sTexto = "D1506 - Capital de t.m. 1000-10.000 hab."
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1507", 0, Color.FromArgb(255, 158, 81, 192).ToArgb, 1)
        nSimb.sTexto = "D1507 - Grandes comarcas (1995)"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1508", 0, Color.FromArgb(255, 4, 23, 158).ToArgb, 1)
        nSimb.sTexto = "D1508 - Límite pendiente de acuerdo"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1509", 0, Color.FromArgb(255, 33, 99, 237).ToArgb, 1)
        nSimb.sTexto = "D1509 - Comarcas grandes y medianas"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1510", 0, Color.FromArgb(255, 50, 205, 201).ToArgb, 1)
        nSimb.sTexto = "D1510 - Macizos y sierras de 3ª"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1511", 0, Color.FromArgb(255, 232, 24, 211).ToArgb, 1)
        nSimb.sTexto = "D1511 - Sierras de 4ª"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1512", 0, Color.FromArgb(255, 29, 147, 17).ToArgb, 1)
        nSimb.sTexto = "D1512 - Montañas y picos restantes"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        ' D1520 (id 196) and D1521 (id 197) also share a description and differ only by code.
        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1520", 0, Color.FromArgb(255, 196, 66, 29).ToArgb, 1)
        nSimb.sTexto = "D1520 - Mares y océanos (seg.esp)"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1521", 0, Color.FromArgb(255, 146, 58, 112).ToArgb, 1)
        nSimb.sTexto = "D1521 - Mares y océanos (seg.esp)"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1522", 0, Color.FromArgb(255, 167, 200, 19).ToArgb, 1)
        nSimb.sTexto = "D1522 - Salientes costeros medianos"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1523", 0, Color.FromArgb(255, 43, 190, 84).ToArgb, 1)
        nSimb.sTexto = "D1523 - Salientes costeros peque. cabos"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        ' Every other entry passes a literal here, but this green channel comes from nJusD. The
        ' colour of id 200 is whatever nJusD holds when the function runs. Color.FromArgb throws
        ' ArgumentException if that value is outside 0 to 255, and the exception would leave the
        ' function before any list is returned.
        nSimb = New funGDI.clsSimbolo(id, "D1524", 0, Color.FromArgb(255, 77, nJusD, 169).ToArgb, 1)
        nSimb.sTexto = "D1524 - Estrechos golfos bahías medianas"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1525", 0, Color.FromArgb(255, 12, 238, 123).ToArgb, 1)
        nSimb.sTexto = "D1525 - Estrechos, golfos, bahías peq. calas rad."
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        ' D1526 is id 202. The beach entries that follow take ids 203 to 207 in code order.
        nSimb = New funGDI.clsSimbolo(id, "D1526", 0, Color.FromArgb(255, 206, 88, 0).ToArgb, 1)
        nSimb.sTexto = "D1526 - Playas"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1527", 0, Color.FromArgb(255, 162, 249, 55).ToArgb, 1)
        nSimb.sTexto = "D1527 - Playas principales"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1528", 0, Color.FromArgb(255, 33, 98, 148).ToArgb, 1)
        nSimb.sTexto = "D1528 - Playas medianas"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1529", 0, Color.FromArgb(255, 135, 4, 52).ToArgb, 1)
        nSimb.sTexto = "D1529 - Playas pequeñas"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1530", 0, Color.FromArgb(255, 200, 78, 157).ToArgb, 1)
        nSimb.sTexto = "D1530 - Zona punteada de playa denso"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1531", 0, Color.FromArgb(255, 44, 187, 232).ToArgb, 1)
        nSimb.sTexto = "D1531 - Zona punteada de playa ligero"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1532", 0, Color.FromArgb(255, 34, 239, 231).ToArgb, 1)
        nSimb.sTexto = "D1532 - Zona portuaria"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1533", 0, Color.FromArgb(255, 64, 163, 180).ToArgb, 1)
        nSimb.sTexto = "D1533 - Puertos pequeños"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1534", 0, Color.FromArgb(255, 115, 101, 213).ToArgb, 1)
        nSimb.sTexto = "D1534 - Dique de hormigón de altura > 15 m."
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1535", 0, Color.FromArgb(255, 12, 176, 228).ToArgb, 1)
        nSimb.sTexto = "D1535 - Dique de  hormigón de altura < 15 m."
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1536", 0, Color.FromArgb(255, 176, 185, 131).ToArgb, 1)
        nSimb.sTexto = "D1536 - Rompeolas"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1537", 0, Color.FromArgb(255, 192, 100, 72).ToArgb, 1)
        ' This text ends with a space. A comparison that does not trim both sides would treat it
        ' as different from the same name without it.
        nSimb.sTexto = "D1537 - Muro de contención "
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1538", 0, Color.FromArgb(255, 124, 176, 81).ToArgb, 1)
        nSimb.sTexto = "D1538 - Faro"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        ' D1539 has no entry. D1538 at id 214 is followed by D1540 at id 215.
        nSimb = New funGDI.clsSimbolo(id, "D1540", 0, Color.FromArgb(255, 71, 133, 46).ToArgb, 1)
        nSimb.sTexto = "D1540 - Contorno de parque natural"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1541", 0, Color.FromArgb(255, 152, 157, 49).ToArgb, 1)
        nSimb.sTexto = "D1541 - Espac. nat. prote. parq. nac/nat. 2ª"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1542", 0, Color.FromArgb(255, 151, 205, 21).ToArgb, 1)
        nSimb.sTexto = "D1542 - Espac. nat. prote. parq. nac/nat. 3ª"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1543", 0, Color.FromArgb(255, 66, 228, 250).ToArgb, 1)
        nSimb.sTexto = "D1543 - Parajes"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        ' D1600 opens the last code range at id 219. D1543 at id 218 is the last entry of the
        ' previous range.
        nSimb = New funGDI.clsSimbolo(id, "D1600", 0, Color.FromArgb(255, 43, 123, 140).ToArgb, 1)
        nSimb.sTexto = "D1600 - Desmonte"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1601", 0, Color.FromArgb(255, 255, 215, 0).ToArgb, 1)
        nSimb.sTexto = "D1601 - Terraplén"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        ' This colour matches D1007 (id 4) and D1269 (id 103), the third use of 189, 183, 106.
        nSimb = New funGDI.clsSimbolo(id, "D1602", 0, Color.FromArgb(255, 189, 183, 106).ToArgb, 1)
        nSimb.sTexto = "D1602 - Vertedero"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1603", 0, Color.FromArgb(255, 0, 122, 130).ToArgb, 1)
        nSimb.sTexto = "D1603 - Roquedo"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1604", 0, Color.FromArgb(255, 194, 22, 165).ToArgb, 1)
        nSimb.sTexto = "D1604 - Escarpado"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1605", 0, Color.FromArgb(255, 73, 206, 222).ToArgb, 1)
        nSimb.sTexto = "D1605 - Escombrera"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1606", 0, Color.FromArgb(255, 70, 173, 121).ToArgb, 1)
        nSimb.sTexto = "D1606 - Contorno de mina"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        nSimb = New funGDI.clsSimbolo(id, "D1607", 0, Color.FromArgb(255, 232, 30, 94).ToArgb, 1)
        nSimb.sTexto = "D1607 - Reserva de lavas"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        ' This colour matches D1008 (id 5) and D1320 (id 127).
        nSimb = New funGDI.clsSimbolo(id, "D1608", 0, Color.FromArgb(255, 247, 180, 103).ToArgb, 1)
        nSimb.sTexto = "D1608 - Contorno de cantera"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        id = id + 1
        ' D1609 is the last entry with a layer code, at id 228. It shares 206, 194, 149 with D1013
        ' and D1414.
        nSimb = New funGDI.clsSimbolo(id, "D1609", 0, Color.FromArgb(255, 206, 194, 149).ToArgb, 1)
        nSimb.sTexto = "D1609 - Símbolos varios"
        listaSimb.Add(nSimb)
        nSimb = Nothing

        ' The "No Data" entry is always last, so its id is the entry count minus one, which is 229
        ' here. Any entry added above it moves it up by one.
        id = id + 1
        ' Black with full alpha: ToArgb gives &HFF000000, which is -16777216.
        nSimb = New funGDI.clsSimbolo(id, "", 0, Color.FromArgb(255, 0, 0, 0).ToArgb, 1)
        ' The code argument here is empty, unlike every other entry, so only its id and this text
        ' set it apart. The hidden first entry instead uses "0" for both code and text.
        nSimb.sTexto = "No Data"
        ' Hidden like the entry at index 0, so neither end entry is shown as a layer.
        nSimb.Visible = False
        ' This Add puts the entry at index 229. That is one less than the list's Count of 230.
        listaSimb.Add(nSimb)
        ' After this, nSimb is no longer used, and only listaSimb carries the entries out of the
        ' function.
        nSimb = Nothing


        ' The caller receives the whole list, with ids running from 0 to 229 with no gaps.
        Return listaSimb
    End Function

End Module
