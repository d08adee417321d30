Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports funGDI
Imports funGDI.funGDI
Imports braraZo.braraZo
Imports funGene.funGene
Imports funTrasero.funTrasero
Imports belroNor.belroNor
Imports funHidro.funHidro
Imports funSuiteCH.funSuiteCH
Imports System.Windows.Forms

Partial Public Module brimeTec


#Region "Funciones Proyecto Perso"
    
    ''' <summary>
    ''' Builds the default symbol list for a new project. It starts with one hidden entry at id 0.
    ''' Then comes one entry per feature code, grouped by family in ascending order: D1xxx roads,
    ''' rail, air, ports and structures; D2xxx water; D3xxx buildings and urban furniture; D4xxx
    ''' utility networks; D5xxx relief; D6xxx land use and vegetation; D7xxx boundaries; D8xxx
    ''' survey marks and the sheet frame. It ends with a "No Data" entry. Each call creates new
    ''' objects in a new list, so a caller can edit the result without changing what the next call
    ''' returns.
    ''' </summary>
    Public Function nuevoProyectoPerso_bcn10() As ArrayList
        ' ArrayList is not generic. Its elements come back as Object, and a reader has to cast
        ' each one to clsSimbolo. Entries keep the order in which they are added here.
        Dim arrS As New ArrayList

        ' Every entry's id equals its position in arrS. succ starts at 0 and goes up by exactly
        ' one before each later constructor call. Inserting, removing or reordering an entry
        ' therefore shifts the id of every entry after it. With the list as it stands, D1100 is id
        ' 1, D1200 is 54, D2100 is 92, D8101 is 313 and "No Data" is 327, so the returned list
        ' holds 328 entries. Nothing here checks the ids, so a block that skips the increment or
        ' adds twice breaks the match with the position silently.
        Dim succ As Integer = 0
        ' One local reference is reused for all 328 blocks. Each block points it at a new
        ' clsSimbolo from New before setting any property, so no block changes an object that is
        ' already in arrS.
        Dim Simb As clsSimbolo
        ' The id 0 entry uses code "0" and text "0". Its colour is opaque pure red: alpha 255, red
        ' 255, green 0, blue 0. ToArgb packs that as 0xFFFF0000, which is -65536 as an Int32.
        Simb = New clsSimbolo(succ, "0", 0, Color.FromArgb(255, 255, 0, 0).ToArgb)
        ' The description is set as a property after construction, not passed to the constructor.
        ' Every block therefore needs this second statement, and leaving it out leaves sTexto at
        ' whatever clsSimbolo sets by default.
        Simb.sTexto = "0"
        ' Only this entry sets Visible to False. Every other entry keeps whatever clsSimbolo sets
        ' by default.
        Simb.Visible = False
        ' Add appends at the end of the list. This first entry lands at index 0, which matches its
        ' id of 0.
        arrS.Add(Simb)
        ' Clearing the local does not remove the entry. arrS still holds the reference, and the
        ' next block assigns a new object from New. Leaving this line out would change nothing.
        ' Reusing one object without New would make every slot point at the same symbol.
        Simb = Nothing

        ' succ goes from 0 to 1 here, so the first coded entry, D1100, gets id 1 and index 1.
        succ += 1
        ' Every entry uses alpha 255, so the high byte of each packed value is 0xFF and the Int32
        ' from ToArgb is always negative. For example, 255, 113, 56, 161 packs to 0xFF7138A1.
        ' Anything that stores or compares these values has to keep the sign.
        Simb = New clsSimbolo(succ, "D1100", 0, Color.FromArgb(255, 113, 56, 161).ToArgb)
        ' The code string goes to the constructor and the description is typed again in sTexto.
        ' Editing one does not update the other, so a renamed code must be changed in both places.
        Simb.sTexto = "D1100 - Autopista, eje"
        ' After this Add, arrS.Count is 2 and the newest index equals succ. Comparing the two is a
        ' quick check whenever ids seem shifted.
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 2 for D1101. Its colour 255, 182, 47, 102 packs to 0xFFB62F66.
        succ += 1
        ' Each block follows the same pattern: raise succ, construct with the id, code, 0 and a
        ' packed colour, set sTexto, then add. Only the constructor arguments and sTexto change
        ' from block to block.
        Simb = New clsSimbolo(succ, "D1101", 0, Color.FromArgb(255, 182, 47, 102).ToArgb)
        Simb.sTexto = "D1101 - Autopista, borde"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1102 gets id 3, and its colour packs to 0xFF8CBB3B.
        Simb = New clsSimbolo(succ, "D1102", 0, Color.FromArgb(255, 140, 187, 59).ToArgb)
        Simb.sTexto = "D1102 - Autopista en construcción, eje"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1103 gets id 4, and its colour packs to 0xFF4ADA8C.
        Simb = New clsSimbolo(succ, "D1103", 0, Color.FromArgb(255, 74, 218, 140).ToArgb)
        Simb.sTexto = "D1103 - Autopista en construcción, borde"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 5 for D1104. Its packed colour is 0xFF89gg97, where gg is nJusD written as
        ' two hex digits.
        succ += 1
        ' The green component comes from nJusD, not a literal, so this colour depends on that
        ' value at the moment the function runs. Color.FromArgb throws ArgumentException for any
        ' component below 0 or above 255. Nothing here catches it, so one bad value stops the
        ' whole build and no list is returned.
        Simb = New clsSimbolo(succ, "D1104", 0, Color.FromArgb(255, 137, nJusD, 151).ToArgb)
        Simb.sTexto = "D1104 - Autovía, eje"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1105 gets id 6, and its colour packs to 0xFFCDDB33.
        Simb = New clsSimbolo(succ, "D1105", 0, Color.FromArgb(255, 205, 219, 51).ToArgb)
        Simb.sTexto = "D1105 - Autovía, borde"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1106 gets id 7, and its colour packs to 0xFF68F049.
        Simb = New clsSimbolo(succ, "D1106", 0, Color.FromArgb(255, 104, 240, 73).ToArgb)
        Simb.sTexto = "D1106 - Autovía en construcción, eje"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1107 gets id 8, and its colour packs to 0xFF59B252.
        Simb = New clsSimbolo(succ, "D1107", 0, Color.FromArgb(255, 89, 178, 82).ToArgb)
        Simb.sTexto = "D1107 - Autovía en construcción, borde"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1108 gets id 9, and its colour packs to 0xFFA4C55A.
        Simb = New clsSimbolo(succ, "D1108", 0, Color.FromArgb(255, 164, 197, 90).ToArgb)
        Simb.sTexto = "D1108 - Red de enlaces en autovías y autopistas"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1109 gets id 10, and its colour packs to 0xFFF8AB31.
        Simb = New clsSimbolo(succ, "D1109", 0, Color.FromArgb(255, 248, 171, 49).ToArgb)
        Simb.sTexto = "D1109 - Carretera nacional, eje"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 11 for D1110. Its colour packs to 0xFFFFD700, the same Int32 that D4108
        ' gets at id 195.
        succ += 1
        ' This colour, 255, 215, 0, is repeated for D4108. Colours are not unique in this list, so
        ' a colour alone does not identify an entry. Use the code or the id.
        Simb = New clsSimbolo(succ, "D1110", 0, Color.FromArgb(255, 255, 215, 0).ToArgb)
        Simb.sTexto = "D1110 - Carretera nacional, borde"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1111 gets id 12, and its colour packs to 0xFF48C544.
        Simb = New clsSimbolo(succ, "D1111", 0, Color.FromArgb(255, 72, 197, 68).ToArgb)
        Simb.sTexto = "D1111 - Carretera nacional, en construcción, eje"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1112 gets id 13, and its colour packs to 0xFF7702BE.
        Simb = New clsSimbolo(succ, "D1112", 0, Color.FromArgb(255, 119, 2, 190).ToArgb)
        Simb.sTexto = "D1112 - Carretera nacional, en construcción, borde"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1113 gets id 14, and its colour packs to 0xFFEB1C9C.
        Simb = New clsSimbolo(succ, "D1113", 0, Color.FromArgb(255, 235, 28, 156).ToArgb)
        Simb.sTexto = "D1113 - Carretera básica autonómica, eje"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1114 gets id 15, and its colour packs to 0xFF3BAD9F.
        Simb = New clsSimbolo(succ, "D1114", 0, Color.FromArgb(255, 59, 173, 159).ToArgb)
        Simb.sTexto = "D1114 - Carretera básica autonómica, borde"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1115 gets id 16, and its colour packs to 0xFF3D8B21.
        Simb = New clsSimbolo(succ, "D1115", 0, Color.FromArgb(255, 61, 139, 33).ToArgb)
        Simb.sTexto = "D1115 - Carretera básica autonómica, en construcción, eje"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1116 gets id 17, and its colour packs to 0xFFE85BCD.
        Simb = New clsSimbolo(succ, "D1116", 0, Color.FromArgb(255, 232, 91, 205).ToArgb)
        Simb.sTexto = "D1116 - Carretera básica autonómica, en construcción, borde"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1117 gets id 18, and its colour packs to 0xFF4C689F.
        Simb = New clsSimbolo(succ, "D1117", 0, Color.FromArgb(255, 76, 104, 159).ToArgb)
        Simb.sTexto = "D1117 - Carretera local autonómica, eje"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1118 gets id 19, and its colour packs to 0xFF9CAC4C.
        Simb = New clsSimbolo(succ, "D1118", 0, Color.FromArgb(255, 156, 172, 76).ToArgb)
        Simb.sTexto = "D1118 - Carretera local autonómica, borde"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1119 gets id 20 and packs to 0xFF4C68C3. It differs from D1117 only in the blue byte,
        ' 0xC3 against 0x9F, so the two Int32 values are still distinct.
        Simb = New clsSimbolo(succ, "D1119", 0, Color.FromArgb(255, 76, 104, 195).ToArgb)
        Simb.sTexto = "D1119 - Carretera local autonómica, en construcción, eje"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1120 gets id 21, and its colour packs to 0xFF2B63AD.
        Simb = New clsSimbolo(succ, "D1120", 0, Color.FromArgb(255, 43, 99, 173).ToArgb)
        Simb.sTexto = "D1120 - Carretera local autonómica, en construcción, borde"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1121 gets id 22, and its colour packs to 0xFF42307F.
        Simb = New clsSimbolo(succ, "D1121", 0, Color.FromArgb(255, 66, 48, 127).ToArgb)
        Simb.sTexto = "D1121 - Carretera local provincial, eje"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1122 gets id 23, and its colour packs to 0xFF73FAA0.
        Simb = New clsSimbolo(succ, "D1122", 0, Color.FromArgb(255, 115, 250, 160).ToArgb)
        Simb.sTexto = "D1122 - Carretera local provincial, borde"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1123 gets id 24, and its colour packs to 0xFF3C6E9E.
        Simb = New clsSimbolo(succ, "D1123", 0, Color.FromArgb(255, 60, 110, 158).ToArgb)
        Simb.sTexto = "D1123 - Carretera local provincial en construcción, eje"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1124 gets id 25, and its colour packs to 0xFF3212FA.
        Simb = New clsSimbolo(succ, "D1124", 0, Color.FromArgb(255, 50, 18, 250).ToArgb)
        Simb.sTexto = "D1124 - Carretera local provincial en construcción, borde"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1125 gets id 26, and its colour packs to 0xFF257EB2.
        Simb = New clsSimbolo(succ, "D1125", 0, Color.FromArgb(255, 37, 126, 178).ToArgb)
        Simb.sTexto = "D1125 - Carretera local municipal, eje"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1126 gets id 27, and its colour packs to 0xFF418379.
        Simb = New clsSimbolo(succ, "D1126", 0, Color.FromArgb(255, 65, 131, 121).ToArgb)
        Simb.sTexto = "D1126 - Carretera local municipal, borde"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1127 gets id 28, and its colour packs to 0xFF374C81.
        Simb = New clsSimbolo(succ, "D1127", 0, Color.FromArgb(255, 55, 76, 129).ToArgb)
        Simb.sTexto = "D1127 - Carretera local municipal, en construcción, eje"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1128 gets id 29, and its colour packs to 0xFF4A499B.
        Simb = New clsSimbolo(succ, "D1128", 0, Color.FromArgb(255, 74, 73, 155).ToArgb)
        Simb.sTexto = "D1128 -  Carretera local municipal en construcción, borde"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1129 gets id 30, and its colour packs to 0xFF25856C.
        Simb = New clsSimbolo(succ, "D1129", 0, Color.FromArgb(255, 37, 133, 108).ToArgb)
        Simb.sTexto = "D1129 - Carretera particular o de uso privado, eje"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1130 gets id 31, and its colour packs to 0xFF8B29A4.
        Simb = New clsSimbolo(succ, "D1130", 0, Color.FromArgb(255, 139, 41, 164).ToArgb)
        Simb.sTexto = "D1130 - Carretera particular o de uso privado, borde"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1131 gets id 32, and its colour packs to 0xFFC56039.
        Simb = New clsSimbolo(succ, "D1131", 0, Color.FromArgb(255, 197, 96, 57).ToArgb)
        Simb.sTexto = "D1131 - Carretera particular o de uso privado en construcción, eje"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1132 gets id 33, and its colour packs to 0xFF52C155.
        Simb = New clsSimbolo(succ, "D1132", 0, Color.FromArgb(255, 82, 193, 85).ToArgb)
        Simb.sTexto = "D1132 - Carretera particular o de uso privado en construcción, borde"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1133 gets id 34, and its colour packs to 0xFFF08146.
        Simb = New clsSimbolo(succ, "D1133", 0, Color.FromArgb(255, 240, 129, 70).ToArgb)
        Simb.sTexto = "D1133 - Carretera abandonada, eje"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1134 gets id 35, and its colour packs to 0xFF774D9F.
        Simb = New clsSimbolo(succ, "D1134", 0, Color.FromArgb(255, 119, 77, 159).ToArgb)
        Simb.sTexto = "D1134 - Carretera abandonada, borde"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1135 gets id 36, and its colour packs to 0xFF158E53.
        Simb = New clsSimbolo(succ, "D1135", 0, Color.FromArgb(255, 21, 142, 83).ToArgb)
        Simb.sTexto = "D1135 - Eje de calle o vía urbana"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1136 gets id 37, and its colour packs to 0xFFCEB046.
        Simb = New clsSimbolo(succ, "D1136", 0, Color.FromArgb(255, 206, 176, 70).ToArgb)
        Simb.sTexto = "D1136 - Hito kilométrico"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1137 gets id 38, and its colour packs to 0xFF38B390.
        Simb = New clsSimbolo(succ, "D1137", 0, Color.FromArgb(255, 56, 179, 144).ToArgb)
        Simb.sTexto = "D1137 - Poste vial informativo"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1138 gets id 39, and its colour packs to 0xFF8BA743.
        Simb = New clsSimbolo(succ, "D1138", 0, Color.FromArgb(255, 139, 167, 67).ToArgb)
        Simb.sTexto = "D1138 - Panel informativo"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1139 gets id 40, and its colour packs to 0xFF1D5582.
        Simb = New clsSimbolo(succ, "D1139", 0, Color.FromArgb(255, 29, 85, 130).ToArgb)
        Simb.sTexto = "D1139 - Señal de tráfico"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1140 gets id 41, and its colour packs to 0xFF3EB576.
        Simb = New clsSimbolo(succ, "D1140", 0, Color.FromArgb(255, 62, 181, 118).ToArgb)
        Simb.sTexto = "D1140 - Arcén"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 42 for D1141. Its colour packs to 0xFFBDB76A, which D4301 also gets at id
        ' 206.
        succ += 1
        ' Same colour as D4301. Colour cannot tell these two apart.
        Simb = New clsSimbolo(succ, "D1141", 0, Color.FromArgb(255, 189, 183, 106).ToArgb)
        Simb.sTexto = "D1141 - Pista, eje"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1142 gets id 43, and its colour packs to 0xFF33A278.
        Simb = New clsSimbolo(succ, "D1142", 0, Color.FromArgb(255, 51, 162, 120).ToArgb)
        Simb.sTexto = "D1142 - Pista, borde"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 44 for D1143. Its colour packs to 0xFFF7B467, which D4302 also gets at id
        ' 207.
        succ += 1
        ' Same colour as D4302.
        Simb = New clsSimbolo(succ, "D1143", 0, Color.FromArgb(255, 247, 180, 103).ToArgb)
        Simb.sTexto = "D1143 - Camino, eje"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 45 for D1144. Its colour packs to 0xFFCEC295, which D5100 also gets at id
        ' 228.
        succ += 1
        ' Same colour as D5100, the normal contour.
        Simb = New clsSimbolo(succ, "D1144", 0, Color.FromArgb(255, 206, 194, 149).ToArgb)
        Simb.sTexto = "D1144 - Camino, borde"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 46 for D1145. Its colour packs to 0xFFCD9B1C, which D5101 also gets at id
        ' 229.
        succ += 1
        ' Same colour as D5101, the index contour.
        Simb = New clsSimbolo(succ, "D1145", 0, Color.FromArgb(255, 205, 155, 28).ToArgb)
        Simb.sTexto = "D1145 - Senda, eje"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1146 gets id 47, and its colour packs to 0xFF6EC030.
        Simb = New clsSimbolo(succ, "D1146", 0, Color.FromArgb(255, 110, 192, 48).ToArgb)
        Simb.sTexto = "D1146 - Senda, borde"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1147 gets id 48. Its red byte is 1, so its colour packs to 0xFF01C348.
        Simb = New clsSimbolo(succ, "D1147", 0, Color.FromArgb(255, 1, 195, 72).ToArgb)
        Simb.sTexto = "D1147 - Vías pecuarias y cañadas, eje"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1148 gets id 49, and its colour packs to 0xFF12E24B.
        Simb = New clsSimbolo(succ, "D1148", 0, Color.FromArgb(255, 18, 226, 75).ToArgb)
        Simb.sTexto = "D1148 - Vías pecuarias y cañadas, borde"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1149 gets id 50, and its colour packs to 0xFF5AA11F.
        Simb = New clsSimbolo(succ, "D1149", 0, Color.FromArgb(255, 90, 161, 31).ToArgb)
        Simb.sTexto = "D1149 - Calzada romana"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 51 for D1150. Its colour packs to 0xFFF0E68C, which D5102 also gets at id
        ' 230.
        succ += 1
        ' Same colour as D5102.
        Simb = New clsSimbolo(succ, "D1150", 0, Color.FromArgb(255, 240, 230, 140).ToArgb)
        Simb.sTexto = "D1150 - Otros caminos o carreteras"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1151 gets id 52, and its colour packs to 0xFF5EBEC0.
        Simb = New clsSimbolo(succ, "D1151", 0, Color.FromArgb(255, 94, 190, 192).ToArgb)
        Simb.sTexto = "D1151 - Límite de asfalto"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1152 gets id 53, the last of the 53 road entries. Its colour packs to 0xFFE1199C.
        Simb = New clsSimbolo(succ, "D1152", 0, Color.FromArgb(255, 225, 25, 156).ToArgb)
        Simb.sTexto = "D1152 - Carretera (sin clasificar) en construcción"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 54 here, and D1200's colour packs to 0xFF2CF8F6.
        succ += 1
        ' Railway codes start here at id 54. Every entry from D1100 through D1152 comes before it,
        ' one id each.
        Simb = New clsSimbolo(succ, "D1200", 0, Color.FromArgb(255, 44, 248, 246).ToArgb)
        Simb.sTexto = "D1200 - FC vía doble"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1201 gets id 55, and its colour packs to 0xFF8BAF26.
        Simb = New clsSimbolo(succ, "D1201", 0, Color.FromArgb(255, 139, 175, 38).ToArgb)
        Simb.sTexto = "D1201 -  FC vía única"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 56 for D1202. Its packed colour is 0xFFA4C6bb, where bb is nJusD in hex.
        succ += 1
        ' The blue component comes from nJusD, so the same 0 to 255 rule of Color.FromArgb
        ' applies. A value outside that range throws before this entry or any later one is added.
        Simb = New clsSimbolo(succ, "D1202", 0, Color.FromArgb(255, 164, 198, nJusD).ToArgb)
        Simb.sTexto = "D1202 -  FC vía doble electrificada"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1203 gets id 57, and its colour packs to 0xFFB37E40.
        Simb = New clsSimbolo(succ, "D1203", 0, Color.FromArgb(255, 179, 126, 64).ToArgb)
        Simb.sTexto = "D1203 - FC vía unica electrificada"""
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1204 gets id 58, and its colour packs to 0xFF6FB42A.
        Simb = New clsSimbolo(succ, "D1204", 0, Color.FromArgb(255, 111, 180, 42).ToArgb)
        Simb.sTexto = "D1204 - FC vía estrecha doble"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 59 for D1205. Its colour packs to 0xFFA7AF5D, which D5105 also gets at id
        ' 233.
        succ += 1
        ' Same colour as D5105.
        Simb = New clsSimbolo(succ, "D1205", 0, Color.FromArgb(255, 167, 175, 93).ToArgb)
        Simb.sTexto = "D1205 - FC vía estrecha única"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1206 gets id 60, and its colour packs to 0xFFA84470.
        Simb = New clsSimbolo(succ, "D1206", 0, Color.FromArgb(255, 168, 68, 112).ToArgb)
        Simb.sTexto = "D1206 - FC vía estrecha doble electrificada"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1207 gets id 61, and its colour packs to 0xFF7503BC.
        Simb = New clsSimbolo(succ, "D1207", 0, Color.FromArgb(255, 117, 3, 188).ToArgb)
        Simb.sTexto = "D1207 - FC vía estrecha única electrificada"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1208 gets id 62, and its colour packs to 0xFFAE0629.
        Simb = New clsSimbolo(succ, "D1208", 0, Color.FromArgb(255, 174, 6, 41).ToArgb)
        Simb.sTexto = "D1208 - FC abandonado"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1209 gets id 63, and its colour packs to 0xFF17A175.
        Simb = New clsSimbolo(succ, "D1209", 0, Color.FromArgb(255, 23, 161, 117).ToArgb)
        Simb.sTexto = "D1209 - FC en construcción"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1210 gets id 64, and its colour packs to 0xFF5058A8.
        Simb = New clsSimbolo(succ, "D1210", 0, Color.FromArgb(255, 80, 88, 168).ToArgb)
        Simb.sTexto = "D1210 - Columna de ferrocarril electrificada, puntual"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1211 gets id 65, and its colour packs to 0xFF2947BA.
        Simb = New clsSimbolo(succ, "D1211", 0, Color.FromArgb(255, 41, 71, 186).ToArgb)
        Simb.sTexto = "D1211 - Estación de ferrocarril"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1212 gets id 66, and its colour packs to 0xFF15B71B.
        Simb = New clsSimbolo(succ, "D1212", 0, Color.FromArgb(255, 21, 183, 27).ToArgb)
        Simb.sTexto = "D1212 - Instalaciones ferroviarias"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1213 gets id 67, and its colour packs to 0xFF32D0DE.
        Simb = New clsSimbolo(succ, "D1213", 0, Color.FromArgb(255, 50, 208, 222).ToArgb)
        Simb.sTexto = "D1213 - Paso a nivel con barreras"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1214 gets id 68, and its colour packs to 0xFFF73DD0.
        Simb = New clsSimbolo(succ, "D1214", 0, Color.FromArgb(255, 247, 61, 208).ToArgb)
        Simb.sTexto = "D1214 -  Paso a nivel sin barreras"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1215 gets id 69 and closes the 16 railway entries, ids 54 through 69. Its colour packs
        ' to 0xFF7D49EE.
        Simb = New clsSimbolo(succ, "D1215", 0, Color.FromArgb(255, 125, 73, 238).ToArgb)
        Simb.sTexto = "D1215 - Hito kilométrico FC"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 70 for D1300. Its colour packs to 0xFF2EA9B4.
        succ += 1
        ' Air transport codes start here. This and the D14xx and D15xx blocks that follow are
        ' still part of the D1xxx family.
        Simb = New clsSimbolo(succ, "D1300", 0, Color.FromArgb(255, 46, 169, 180).ToArgb)
        Simb.sTexto = "D1300 - Aeropuerto, instalaciones"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1301 gets id 71, and its colour packs to 0xFF39C588.
        Simb = New clsSimbolo(succ, "D1301", 0, Color.FromArgb(255, 57, 197, 136).ToArgb)
        Simb.sTexto = "D1301 - Aeropuerto"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 72 for D1302. Its colour packs to 0xFF930000, a darker red than the
        ' 0xFFFF0000 of the id 0 entry.
        succ += 1
        ' This entry has the same description as D1301. D1303 to D1305 all read "Aeroclub", and
        ' D1400 and D1401 both read "Puerto". Descriptions do not identify entries, and only the
        ' code tells these apart.
        Simb = New clsSimbolo(succ, "D1302", 0, Color.FromArgb(255, 147, 0, 0).ToArgb)
        Simb.sTexto = "D1302 - Aeropuerto"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1303 gets id 73, and its colour packs to 0xFFF8E26D.
        Simb = New clsSimbolo(succ, "D1303", 0, Color.FromArgb(255, 248, 226, 109).ToArgb)
        Simb.sTexto = "D1303 - Aeroclub"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 74 for D1304. Its packed colour is 0xFFrr21A2, where rr is nJusI in hex.
        succ += 1
        ' The red component comes from nJusI, not a literal. Color.FromArgb accepts only 0 to 255,
        ' and an exception here ends the build with no list returned.
        Simb = New clsSimbolo(succ, "D1304", 0, Color.FromArgb(255, nJusI, 33, 162).ToArgb)
        Simb.sTexto = "D1304 - Aeroclub"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1305 gets id 75, and its colour packs to 0xFFB23E87.
        Simb = New clsSimbolo(succ, "D1305", 0, Color.FromArgb(255, 178, 62, 135).ToArgb)
        Simb.sTexto = "D1305 - Aeroclub"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1306 gets id 76, and its colour packs to 0xFF3EE6A5.
        Simb = New clsSimbolo(succ, "D1306", 0, Color.FromArgb(255, 62, 230, 165).ToArgb)
        Simb.sTexto = "D1306 - Aeropuerto, aeródromo, helipuerto"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1400 gets id 77, and its colour packs to 0xFF4BACCB.
        Simb = New clsSimbolo(succ, "D1400", 0, Color.FromArgb(255, 75, 172, 203).ToArgb)
        Simb.sTexto = "D1400 - Puerto"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1401 gets id 78, and its colour packs to 0xFF2480B7.
        Simb = New clsSimbolo(succ, "D1401", 0, Color.FromArgb(255, 36, 128, 183).ToArgb)
        Simb.sTexto = "D1401 - Puerto"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1402 gets id 79, and its colour packs to 0xFF53D733.
        Simb = New clsSimbolo(succ, "D1402", 0, Color.FromArgb(255, 83, 215, 51).ToArgb)
        Simb.sTexto = "D1402 - Faro (navegación marítima)"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1403 gets id 80, and its colour packs to 0xFF40C651.
        Simb = New clsSimbolo(succ, "D1403", 0, Color.FromArgb(255, 64, 198, 81).ToArgb)
        Simb.sTexto = "D1403 - Baliza luminosa"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 81 for D1500. Its colour packs to 0xFFC09057, which D5112 also gets at id
        ' 240.
        succ += 1
        ' Same colour as D5112.
        Simb = New clsSimbolo(succ, "D1500", 0, Color.FromArgb(255, 192, 144, 87).ToArgb)
        Simb.sTexto = "D1500 - Túnel o paso inferior lineal (perímetro)"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1501 gets id 82, and its colour packs to 0xFFB15C4D.
        Simb = New clsSimbolo(succ, "D1501", 0, Color.FromArgb(255, 177, 92, 77).ToArgb)
        Simb.sTexto = "D1501 - Túnel o paso inferior puntual"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 83 for D1502. Its colour packs to 0xFF8B4412, which D5116 also gets at id
        ' 244.
        succ += 1
        ' Same colour as D5116.
        Simb = New clsSimbolo(succ, "D1502", 0, Color.FromArgb(255, 139, 68, 18).ToArgb)
        Simb.sTexto = "D1502 - Viaducto, puente o paso superior lineal (perímetro)"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1503 gets id 84, and its colour packs to 0xFFD56D64.
        Simb = New clsSimbolo(succ, "D1503", 0, Color.FromArgb(255, 213, 109, 100).ToArgb)
        Simb.sTexto = "D1503 - Viaducto, puente o paso superior puntual"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 85 for D1504. Its colour packs to 0xFFAC9500, which D5200 also gets at id
        ' 246.
        succ += 1
        ' Same colour as D5200.
        Simb = New clsSimbolo(succ, "D1504", 0, Color.FromArgb(255, 172, 149, 0).ToArgb)
        Simb.sTexto = "D1504 - Pontón, tajea, alcantarilla lineal (perímetro)"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1505 gets id 86, and its colour packs to 0xFFDACB2D.
        Simb = New clsSimbolo(succ, "D1505", 0, Color.FromArgb(255, 218, 203, 45).ToArgb)
        Simb.sTexto = "D1505 - Pontón, tajea, alcantarilla puntual"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1506 gets id 87, and its colour packs to 0xFFFE4493.
        Simb = New clsSimbolo(succ, "D1506", 0, Color.FromArgb(255, 254, 68, 147).ToArgb)
        Simb.sTexto = "D1506 - Pasarela peatonal elevada lineal (perímetro)"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1507 gets id 88, and its colour packs to 0xFFB79753.
        Simb = New clsSimbolo(succ, "D1507", 0, Color.FromArgb(255, 183, 151, 83).ToArgb)
        Simb.sTexto = "D1507 - Pasarela peatonal elevada puntual"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1508 gets id 89, and its colour packs to 0xFFF61E23.
        Simb = New clsSimbolo(succ, "D1508", 0, Color.FromArgb(255, 246, 30, 35).ToArgb)
        Simb.sTexto = "D1508 - Pasarela peatonal subterráneal lineal (perímetro)"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1509 gets id 90, and its colour packs to 0xFF2334BB.
        Simb = New clsSimbolo(succ, "D1509", 0, Color.FromArgb(255, 35, 52, 187).ToArgb)
        Simb.sTexto = "D1509 - Pasarela peatonal subterránea puntual"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D1510 gets id 91, the last D1xxx entry. Its colour packs to 0xFFD24F59.
        Simb = New clsSimbolo(succ, "D1510", 0, Color.FromArgb(255, 210, 79, 89).ToArgb)
        Simb.sTexto = "D1510 - Hito indeterminado"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 92 for D2100. Its colour packs to 0xFF2E36CB.
        succ += 1
        ' The water group starts at id 92. Any entry added above this line moves it and everything
        ' after it.
        Simb = New clsSimbolo(succ, "D2100", 0, Color.FromArgb(255, 46, 54, 203).ToArgb)
        Simb.sTexto = "D2100 - Línea de costa"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 93 for D2101. Its colour packs to 0xFF688B68, which D6100 also gets at id
        ' 255.
        succ += 1
        ' Same colour as D6100.
        Simb = New clsSimbolo(succ, "D2101", 0, Color.FromArgb(255, 104, 139, 104).ToArgb)
        Simb.sTexto = "D2101 - Río, margen"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D2102 gets id 94, and its colour packs to 0xFF1C7CA7.
        Simb = New clsSimbolo(succ, "D2102", 0, Color.FromArgb(255, 28, 124, 167).ToArgb)
        Simb.sTexto = "D2102 - Río, eje"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 95 for D2103. Its colour packs to 0xFF8B6813, which D6102 also gets at id
        ' 257.
        succ += 1
        ' Same colour as D6102.
        Simb = New clsSimbolo(succ, "D2103", 0, Color.FromArgb(255, 139, 104, 19).ToArgb)
        Simb.sTexto = "D2103 - Río no permanente, margen"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D2104 gets id 96, and its colour packs to 0xFF8F9A40.
        Simb = New clsSimbolo(succ, "D2104", 0, Color.FromArgb(255, 143, 154, 64).ToArgb)
        Simb.sTexto = "D2104 - Río no permanente, eje"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D2105 gets id 97, and its colour packs to 0xFFB63B33.
        Simb = New clsSimbolo(succ, "D2105", 0, Color.FromArgb(255, 182, 59, 51).ToArgb)
        Simb.sTexto = "D2105 - Rambla, margen"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D2106 gets id 98, and its colour packs to 0xFFEE39EC.
        Simb = New clsSimbolo(succ, "D2106", 0, Color.FromArgb(255, 238, 57, 236).ToArgb)
        Simb.sTexto = "D2106 - Rambla, eje"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D2107 gets id 99, and its colour packs to 0xFFDAA738.
        Simb = New clsSimbolo(succ, "D2107", 0, Color.FromArgb(255, 218, 167, 56).ToArgb)
        Simb.sTexto = "D2107 - Arroyo"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 100 for D2108. Its colour packs to 0xFF8B8B00, which D6104 also gets at id
        ' 259.
        succ += 1
        ' Same colour as D6104.
        Simb = New clsSimbolo(succ, "D2108", 0, Color.FromArgb(255, 139, 139, 0).ToArgb)
        Simb.sTexto = "D2108 - Vaguada"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 101 for D2109. Its colour packs to 0xFFFEFAC2, which D6113 also gets at id
        ' 268.
        succ += 1
        ' Same colour as D6113.
        Simb = New clsSimbolo(succ, "D2109", 0, Color.FromArgb(255, 254, 250, 194).ToArgb)
        Simb.sTexto = "D2109 - Embalse"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D2110 gets id 102, and its colour packs to 0xFF2B51A4.
        Simb = New clsSimbolo(succ, "D2110", 0, Color.FromArgb(255, 43, 81, 164).ToArgb)
        Simb.sTexto = "D2110 - Lago"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D2111 gets id 103, and its colour packs to 0xFF6135E1.
        Simb = New clsSimbolo(succ, "D2111", 0, Color.FromArgb(255, 97, 53, 225).ToArgb)
        Simb.sTexto = "D2111 - Lago no permanente"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D2112 gets id 104, and its colour packs to 0xFF949D3B.
        Simb = New clsSimbolo(succ, "D2112", 0, Color.FromArgb(255, 148, 157, 59).ToArgb)
        Simb.sTexto = "D2112 - Laguna"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D2113 gets id 105, and its colour packs to 0xFFCD20F6.
        Simb = New clsSimbolo(succ, "D2113", 0, Color.FromArgb(255, 205, 32, 246).ToArgb)
        Simb.sTexto = "D2113 - Laguna no permanente"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D2114 gets id 106, and its colour packs to 0xFF288E2B.
        Simb = New clsSimbolo(succ, "D2114", 0, Color.FromArgb(255, 40, 142, 43).ToArgb)
        Simb.sTexto = "D2114 - Lago (agua salada)"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D2115 gets id 107, and its colour packs to 0xFF902E2C.
        Simb = New clsSimbolo(succ, "D2115", 0, Color.FromArgb(255, 144, 46, 44).ToArgb)
        Simb.sTexto = "D2115 - Lago no permanente (agua salada)"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D2116 gets id 108, and its colour packs to 0xFF87561C.
        Simb = New clsSimbolo(succ, "D2116", 0, Color.FromArgb(255, 135, 86, 28).ToArgb)
        Simb.sTexto = "D2116 - Laguna (agua salada)"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D2117 gets id 109, and its colour packs to 0xFF6074FD.
        Simb = New clsSimbolo(succ, "D2117", 0, Color.FromArgb(255, 96, 116, 253).ToArgb)
        Simb.sTexto = "D2117 - Laguna no permanente (agua salada)"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D2118 gets id 110, and its colour packs to 0xFFAB54B6.
        Simb = New clsSimbolo(succ, "D2118", 0, Color.FromArgb(255, 171, 84, 182).ToArgb)
        Simb.sTexto = "D2118 - Límite zona pantanosa"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D2119 gets id 111, and its colour packs to 0xFF9E367E.
        Simb = New clsSimbolo(succ, "D2119", 0, Color.FromArgb(255, 158, 54, 126).ToArgb)
        Simb.sTexto = "D2119 - Playa"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D2120 gets id 112, the last of the 21 D21xx entries. Its colour packs to 0xFF2C9017.
        Simb = New clsSimbolo(succ, "D2120", 0, Color.FromArgb(255, 44, 144, 23).ToArgb)
        Simb.sTexto = "D2120 - Isla"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D2200 gets id 113, and its colour packs to 0xFFA38B50.
        Simb = New clsSimbolo(succ, "D2200", 0, Color.FromArgb(255, 163, 139, 80).ToArgb)
        Simb.sTexto = "D2200 - Canal de obra por eje"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D2201 gets id 114, and its colour packs to 0xFF917033.
        Simb = New clsSimbolo(succ, "D2201", 0, Color.FromArgb(255, 145, 112, 51).ToArgb)
        Simb.sTexto = "D2201 - Canal de obra por margen"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D2202 gets id 115, and its colour packs to 0xFF1D1987.
        Simb = New clsSimbolo(succ, "D2202", 0, Color.FromArgb(255, 29, 25, 135).ToArgb)
        Simb.sTexto = "D2202 - Canal de tierra por eje"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D2203 gets id 116, and its colour packs to 0xFFD34137.
        Simb = New clsSimbolo(succ, "D2203", 0, Color.FromArgb(255, 211, 65, 55).ToArgb)
        Simb.sTexto = "D2203 - Canal de tierra por margen"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D2204 gets id 117, and its colour packs to 0xFFBD815C.
        Simb = New clsSimbolo(succ, "D2204", 0, Color.FromArgb(255, 189, 129, 92).ToArgb)
        Simb.sTexto = "D2204 - Acequia tierra"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D2205 gets id 118, and its colour packs to 0xFF183F9E.
        Simb = New clsSimbolo(succ, "D2205", 0, Color.FromArgb(255, 24, 63, 158).ToArgb)
        Simb.sTexto = "D2205 -  Acequia obra"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D2206 gets id 119, and its colour packs to 0xFFCE8302.
        Simb = New clsSimbolo(succ, "D2206", 0, Color.FromArgb(255, 206, 131, 2).ToArgb)
        Simb.sTexto = "D2206 - Acueducto"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D2207 gets id 120. Red and green are both 0, so its colour packs to 0xFF00009F.
        Simb = New clsSimbolo(succ, "D2207", 0, Color.FromArgb(255, 0, 0, 159).ToArgb)
        Simb.sTexto = "D2207 - Fuente, manantial"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 121 for D2208. Its packed colour is 0xFF9E6Ebb, where bb is nJusD in hex.
        succ += 1
        ' The blue component comes from nJusD, shared with several other entries in this list.
        ' Changing that value recolours all of them at once.
        Simb = New clsSimbolo(succ, "D2208", 0, Color.FromArgb(255, 158, 110, nJusD).ToArgb)
        Simb.sTexto = "D2208 - Pozo"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D2209 gets id 122, and its colour packs to 0xFFF8ED52.
        Simb = New clsSimbolo(succ, "D2209", 0, Color.FromArgb(255, 248, 237, 82).ToArgb)
        Simb.sTexto = "D2209 - Abrevadero"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D2210 gets id 123, and its colour packs to 0xFF94B61D.
        Simb = New clsSimbolo(succ, "D2210", 0, Color.FromArgb(255, 148, 182, 29).ToArgb)
        Simb.sTexto = "D2210 - Noria"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D2211 gets id 124, and its colour packs to 0xFFD1E26D.
        Simb = New clsSimbolo(succ, "D2211", 0, Color.FromArgb(255, 209, 226, 109).ToArgb)
        Simb.sTexto = "D2211 - Salinas"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D2212 gets id 125, and its colour packs to 0xFF6D42B3.
        Simb = New clsSimbolo(succ, "D2212", 0, Color.FromArgb(255, 109, 66, 179).ToArgb)
        Simb.sTexto = "D2212 - Presa"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 126 for D2213. Its colour packs to 0xFFBDAF56, which D6114 also gets at id
        ' 269.
        succ += 1
        ' Same colour as D6114.
        Simb = New clsSimbolo(succ, "D2213", 0, Color.FromArgb(255, 189, 175, 86).ToArgb)
        Simb.sTexto = "D2213 - Muro de contención"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D2214 gets id 127, and its colour packs to 0xFF3388AB.
        Simb = New clsSimbolo(succ, "D2214", 0, Color.FromArgb(255, 51, 136, 171).ToArgb)
        Simb.sTexto = "D2214 - Dique de tierra de embalse"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D2215 gets id 128, and its colour packs to 0xFF7938E7.
        Simb = New clsSimbolo(succ, "D2215", 0, Color.FromArgb(255, 121, 56, 231).ToArgb)
        Simb.sTexto = "D2215 - Punto de control de aforos"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D2216 gets id 129, and its colour packs to 0xFF374ED2.
        Simb = New clsSimbolo(succ, "D2216", 0, Color.FromArgb(255, 55, 78, 210).ToArgb)
        Simb.sTexto = "D2216 - Toma de agua para uso urbano"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D2217 gets id 130, and its colour packs to 0xFF8BA721.
        Simb = New clsSimbolo(succ, "D2217", 0, Color.FromArgb(255, 139, 167, 33).ToArgb)
        Simb.sTexto = "D2217 - Toma de agua para uso industrial"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D2218 gets id 131, and its colour packs to 0xFF4B3C81.
        Simb = New clsSimbolo(succ, "D2218", 0, Color.FromArgb(255, 75, 60, 129).ToArgb)
        Simb.sTexto = "D2218 - Punto de vertido de aguas fecales"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D2219 gets id 132, and its colour packs to 0xFF27CCC4.
        Simb = New clsSimbolo(succ, "D2219", 0, Color.FromArgb(255, 39, 204, 196).ToArgb)
        Simb.sTexto = "D2219 - Punto de vertido de aguas industriales"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D2220 gets id 133, and its colour packs to 0xFF41F3B3.
        Simb = New clsSimbolo(succ, "D2220", 0, Color.FromArgb(255, 65, 243, 179).ToArgb)
        Simb.sTexto = "D2220 - Depuradora (instalaciones)"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 134 for D2221. Its colour packs to 0xFFDBCD00, which D6121 also gets at id
        ' 275.
        succ += 1
        ' Same colour as D6121.
        Simb = New clsSimbolo(succ, "D2221", 0, Color.FromArgb(255, 219, 205, 0).ToArgb)
        Simb.sTexto = "D2221 - Acequia de obra o tierra"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 135 for D2700. Its colour packs to 0xFF89AA39.
        succ += 1
        ' A single D27xx entry sits between the D22xx water works and the D3xxx group.
        Simb = New clsSimbolo(succ, "D2700", 0, Color.FromArgb(255, 137, 170, 57).ToArgb)
        Simb.sTexto = "D2700 - Otros textos de hidrografía"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 136 for D3100. Its colour packs to 0xFFFEE9C5, which D7101 also gets at id
        ' 300.
        succ += 1
        ' Same colour as D7101. This entry opens the D3xxx group at id 136.
        Simb = New clsSimbolo(succ, "D3100", 0, Color.FromArgb(255, 254, 233, 197).ToArgb)
        Simb.sTexto = "D3100 - Límite de fachada, manzana urbana"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D3101 gets id 137, and its colour packs to 0xFFDB2015.
        Simb = New clsSimbolo(succ, "D3101", 0, Color.FromArgb(255, 219, 32, 21).ToArgb)
        Simb.sTexto = "D3101 - Límite de parcela urbana"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D3102 gets id 138, and its colour packs to 0xFFD2A465.
        Simb = New clsSimbolo(succ, "D3102", 0, Color.FromArgb(255, 210, 164, 101).ToArgb)
        Simb.sTexto = "D3102 - Separación de alturas. Límite de subparcela urbana"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D3103 gets id 139, and its colour packs to 0xFFFA246B.
        Simb = New clsSimbolo(succ, "D3103", 0, Color.FromArgb(255, 250, 36, 107).ToArgb)
        Simb.sTexto = "D3103 - Casa"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D3104 gets id 140, and its colour packs to 0xFFA0EB54.
        Simb = New clsSimbolo(succ, "D3104", 0, Color.FromArgb(255, 160, 235, 84).ToArgb)
        Simb.sTexto = "D3104 -  Edificio en construcción"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 141 for D3105. Its colour packs to 0xFFFFC7AE, which D7102 also gets at id
        ' 301.
        succ += 1
        ' Same colour as D7102.
        Simb = New clsSimbolo(succ, "D3105", 0, Color.FromArgb(255, 255, 199, 174).ToArgb)
        Simb.sTexto = "D3105 - Edificio en ruinas"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 142 for D3106. Its colour packs to 0xFFA5B554, which D8107 also gets at id
        ' 319.
        succ += 1
        ' Same colour as D3106's counterpart D8107, which shares 165, 181, 84.
        Simb = New clsSimbolo(succ, "D3106", 0, Color.FromArgb(255, 165, 181, 84).ToArgb)
        Simb.sTexto = "D3106 - Muro"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 143 for D3107. Its colour packs to 0xFFDA6600, which D8200 also gets at id
        ' 324.
        succ += 1
        ' Same colour as D8200.
        Simb = New clsSimbolo(succ, "D3107", 0, Color.FromArgb(255, 218, 102, 0).ToArgb)
        Simb.sTexto = "D3107 - Valla"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D3108 gets id 144, and its colour packs to 0xFFE4A000.
        Simb = New clsSimbolo(succ, "D3108", 0, Color.FromArgb(255, 228, 160, 0).ToArgb)
        Simb.sTexto = "D3108 - Alambrada"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D3109 gets id 145, and its colour packs to 0xFFE729AC.
        Simb = New clsSimbolo(succ, "D3109", 0, Color.FromArgb(255, 231, 41, 172).ToArgb)
        Simb.sTexto = "D3109 - Seto"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D3110 gets id 146, and its colour packs to 0xFF12419E.
        Simb = New clsSimbolo(succ, "D3110", 0, Color.FromArgb(255, 18, 65, 158).ToArgb)
        Simb.sTexto = "D3110 - Límite sobre rasante"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D3111 gets id 147, and its colour packs to 0xFFF6D2B2.
        Simb = New clsSimbolo(succ, "D3111", 0, Color.FromArgb(255, 246, 210, 178).ToArgb)
        Simb.sTexto = "D3111 - Línea de acera, bordillo"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D3112 gets id 148, the last of the 13 D31xx entries. Its colour packs to 0xFF728224.
        Simb = New clsSimbolo(succ, "D3112", 0, Color.FromArgb(255, 114, 130, 36).ToArgb)
        Simb.sTexto = "D3112 - Patio"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D3200 gets id 149, and its colour packs to 0xFF823161.
        Simb = New clsSimbolo(succ, "D3200", 0, Color.FromArgb(255, 130, 49, 97).ToArgb)
        Simb.sTexto = "D3200 - Fuente urbana"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 150 for D3201. Its packed colour is 0xFFrrA1E2, where rr is nJusD in hex.
        succ += 1
        ' The red component comes from nJusD. An out-of-range value makes Color.FromArgb throw,
        ' and the function returns nothing.
        Simb = New clsSimbolo(succ, "D3201", 0, Color.FromArgb(255, nJusD, 161, 226).ToArgb)
        Simb.sTexto = "D3201 - Monumento"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D3202 gets id 151, and its colour packs to 0xFF8D062F.
        Simb = New clsSimbolo(succ, "D3202", 0, Color.FromArgb(255, 141, 6, 47).ToArgb)
        Simb.sTexto = "D3202 - Escalera"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D3203 gets id 152, and its colour packs to 0xFF0CAAC3.
        Simb = New clsSimbolo(succ, "D3203", 0, Color.FromArgb(255, 12, 170, 195).ToArgb)
        Simb.sTexto = "D3203 - Banco"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D3204 gets id 153, and its colour packs to 0xFF1BF889.
        Simb = New clsSimbolo(succ, "D3204", 0, Color.FromArgb(255, 27, 248, 137).ToArgb)
        Simb.sTexto = "D3204 - Acceso a paso subterráneo"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 154 for D3205. Its packed colour is 0xFFB0gg20, where gg is nJusD in hex.
        succ += 1
        ' The green component comes from nJusD, the same value used for D1104, D6117 and D8105.
        Simb = New clsSimbolo(succ, "D3205", 0, Color.FromArgb(255, 176, nJusD, 32).ToArgb)
        Simb.sTexto = "D3205 - Rejilla de ventilación"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D3206 gets id 155, and its colour packs to 0xFFDECF4C.
        Simb = New clsSimbolo(succ, "D3206", 0, Color.FromArgb(255, 222, 207, 76).ToArgb)
        Simb.sTexto = "D3206 - Punto de acceso a vivienda"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D3207 gets id 156, and its colour packs to 0xFF559F1B.
        Simb = New clsSimbolo(succ, "D3207", 0, Color.FromArgb(255, 85, 159, 27).ToArgb)
        Simb.sTexto = "D3207 - Señal de información/publicidad"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D3208 gets id 157, and its colour packs to 0xFF053D95.
        Simb = New clsSimbolo(succ, "D3208", 0, Color.FromArgb(255, 5, 61, 149).ToArgb)
        Simb.sTexto = "D3208 - Marquesina"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D3209 gets id 158, and its colour packs to 0xFF175CA7.
        Simb = New clsSimbolo(succ, "D3209", 0, Color.FromArgb(255, 23, 92, 167).ToArgb)
        Simb.sTexto = "D3209 - Gasolinera. Surtidor"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D3210 gets id 159, and its colour packs to 0xFF6745C9.
        Simb = New clsSimbolo(succ, "D3210", 0, Color.FromArgb(255, 103, 69, 201).ToArgb)
        Simb.sTexto = "D3210 - Alcorque"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D3211 gets id 160, and its colour packs to 0xFF39E729.
        Simb = New clsSimbolo(succ, "D3211", 0, Color.FromArgb(255, 57, 231, 41).ToArgb)
        Simb.sTexto = "D3211 - Buzón"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D3212 gets id 161, and its colour packs to 0xFF2D20BB.
        Simb = New clsSimbolo(succ, "D3212", 0, Color.FromArgb(255, 45, 32, 187).ToArgb)
        Simb.sTexto = "D3212 - Kiosco de prensa"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D3213 gets id 162, and its colour packs to 0xFFE039AE.
        Simb = New clsSimbolo(succ, "D3213", 0, Color.FromArgb(255, 224, 57, 174).ToArgb)
        Simb.sTexto = "D3213 - Kiosco de hostelería"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D3214 gets id 163, and its colour packs to 0xFF899F30.
        Simb = New clsSimbolo(succ, "D3214", 0, Color.FromArgb(255, 137, 159, 48).ToArgb)
        Simb.sTexto = "D3214 - Kiosco de flores"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D3215 gets id 164, and its colour packs to 0xFF4D95A7.
        Simb = New clsSimbolo(succ, "D3215", 0, Color.FromArgb(255, 77, 149, 167).ToArgb)
        Simb.sTexto = "D3215 - Kiosco ONCE"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D3216 gets id 165, and its colour packs to 0xFF863536.
        Simb = New clsSimbolo(succ, "D3216", 0, Color.FromArgb(255, 134, 53, 54).ToArgb)
        Simb.sTexto = "D3216 - Cabina telefónica"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D3217 gets id 166, and its colour packs to 0xFFA7C822.
        Simb = New clsSimbolo(succ, "D3217", 0, Color.FromArgb(255, 167, 200, 34).ToArgb)
        Simb.sTexto = "D3217 - Cabina/Kiosco indeterminado"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D3218 gets id 167, and its colour packs to 0xFF1CA27B.
        Simb = New clsSimbolo(succ, "D3218", 0, Color.FromArgb(255, 28, 162, 123).ToArgb)
        Simb.sTexto = "D3218 - Acceso a garajes/Aparcamiento público"
        arrS.Add(Simb)
        Simb = Nothing

        ' Counting from D3100 at 136, with 13 D31xx entries and then D3200 through D3218, succ
        ' reaches 168 here for D3220. Its colour packs to 0xFF2346EC.
        succ += 1
        ' There is no D3219 entry. D3220 follows D3218 with the next id, 133, so an id cannot be
        ' worked out from the numeric part of a code.
        Simb = New clsSimbolo(succ, "D3220", 0, Color.FromArgb(255, 35, 70, 236).ToArgb)
        Simb.sTexto = "D3220 - Cementerio"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D3221 gets id 169, and its colour packs to 0xFF54DAA4.
        Simb = New clsSimbolo(succ, "D3221", 0, Color.FromArgb(255, 84, 218, 164).ToArgb)
        Simb.sTexto = "D3221 - Instalaciones deportivas"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D3222 gets id 170, and its colour packs to 0xFF884830.
        Simb = New clsSimbolo(succ, "D3222", 0, Color.FromArgb(255, 136, 72, 48).ToArgb)
        Simb.sTexto = "D3222 - Barandilla"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D3223 gets id 171, and its colour packs to 0xFFA36DDE.
        Simb = New clsSimbolo(succ, "D3223", 0, Color.FromArgb(255, 163, 109, 222).ToArgb)
        Simb.sTexto = "D3223 - Vado"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D3224 gets id 172, and its colour packs to 0xFFB0B983.
        Simb = New clsSimbolo(succ, "D3224", 0, Color.FromArgb(255, 176, 185, 131).ToArgb)
        Simb.sTexto = "D3224 - Estanque"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D3225 gets id 173, and its colour packs to 0xFFC06407.
        Simb = New clsSimbolo(succ, "D3225", 0, Color.FromArgb(255, 192, 100, 7).ToArgb)
        Simb.sTexto = "D3225 - Piscina"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D3226 gets id 174, and its colour packs to 0xFF5A88C9.
        Simb = New clsSimbolo(succ, "D3226", 0, Color.FromArgb(255, 90, 136, 201).ToArgb)
        Simb.sTexto = "D3226 - Piscina y estanque"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D3227 gets id 175, and its colour packs to 0xFF7F5FD1.
        Simb = New clsSimbolo(succ, "D3227", 0, Color.FromArgb(255, 127, 95, 209).ToArgb)
        Simb.sTexto = "D3227 - Aparcamiento"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 176 for D3230. Its colour packs to 0xFF809F4D.
        succ += 1
        ' D3228 and D3229 have no entries. D3230 directly follows D3227, keeping the ids
        ' consecutive.
        Simb = New clsSimbolo(succ, "D3230", 0, Color.FromArgb(255, 128, 159, 77).ToArgb)
        Simb.sTexto = "D3230 - Farola alumbrado (en fachada)"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D3231 gets id 177, and its colour packs to 0xFFDEDC44.
        Simb = New clsSimbolo(succ, "D3231", 0, Color.FromArgb(255, 222, 220, 68).ToArgb)
        Simb.sTexto = "D3231 - Farola"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D3232 gets id 178, and its colour packs to 0xFF6176D1.
        Simb = New clsSimbolo(succ, "D3232", 0, Color.FromArgb(255, 97, 118, 209).ToArgb)
        Simb.sTexto = "D3232 - Semáforo (poste)"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D3233 gets id 179, and its colour packs to 0xFF80C948.
        Simb = New clsSimbolo(succ, "D3233", 0, Color.FromArgb(255, 128, 201, 72).ToArgb)
        Simb.sTexto = "D3233 - Semáforo (suspendido)"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D3234 gets id 180, and its colour packs to 0xFFB89809.
        Simb = New clsSimbolo(succ, "D3234", 0, Color.FromArgb(255, 184, 152, 9).ToArgb)
        Simb.sTexto = "D3234 - Registro de grupo de semáforos"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D3235 gets id 181, and its colour packs to 0xFF26A7B1.
        Simb = New clsSimbolo(succ, "D3235", 0, Color.FromArgb(255, 38, 167, 177).ToArgb)
        Simb.sTexto = "D3235 - Quitamiedos"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 182 for D3500. Its colour packs to 0xFFD74A9D.
        succ += 1
        ' Centroid codes D3500 to D3502 and the D36xx text codes follow the D32xx street
        ' furniture, still inside the D3xxx group.
        Simb = New clsSimbolo(succ, "D3500", 0, Color.FromArgb(255, 215, 74, 157).ToArgb)
        Simb.sTexto = "D3500 - Centroide manzanas"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D3501 gets id 183, and its colour packs to 0xFFBD409F.
        Simb = New clsSimbolo(succ, "D3501", 0, Color.FromArgb(255, 189, 64, 159).ToArgb)
        Simb.sTexto = "D3501 - Centroide parcelas"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D3502 gets id 184, and its colour packs to 0xFFAB5C34.
        Simb = New clsSimbolo(succ, "D3502", 0, Color.FromArgb(255, 171, 92, 52).ToArgb)
        Simb.sTexto = "D3502 - Centroide subparcelas"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D3600 gets id 185, and its colour packs to 0xFFE4F274.
        Simb = New clsSimbolo(succ, "D3600", 0, Color.FromArgb(255, 228, 242, 116).ToArgb)
        Simb.sTexto = "D3600 - Texto manzana"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D3601 gets id 186, the last D3xxx entry. Its colour packs to 0xFF2BDF80.
        Simb = New clsSimbolo(succ, "D3601", 0, Color.FromArgb(255, 43, 223, 128).ToArgb)
        Simb.sTexto = "D3601 - Texto parcela"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 187 for D4100. Its colour packs to 0xFF6F3DA6.
        succ += 1
        ' The utility network group starts at id 187.
        Simb = New clsSimbolo(succ, "D4100", 0, Color.FromArgb(255, 111, 61, 166).ToArgb)
        Simb.sTexto = "D4100 - Tendido eléctrico urbano"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D4101 gets id 188, and its colour packs to 0xFF7E8933.
        Simb = New clsSimbolo(succ, "D4101", 0, Color.FromArgb(255, 126, 137, 51).ToArgb)
        Simb.sTexto = "D4101 - Central eléctrica"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D4102 gets id 189, and its colour packs to 0xFFAE3792.
        Simb = New clsSimbolo(succ, "D4102", 0, Color.FromArgb(255, 174, 55, 146).ToArgb)
        Simb.sTexto = "D4102 - Subestación transformadora"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D4103 gets id 190, and its colour packs to 0xFF8103D2.
        Simb = New clsSimbolo(succ, "D4103", 0, Color.FromArgb(255, 129, 3, 210).ToArgb)
        Simb.sTexto = "D4103 - Caseta transformadora"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D4104 gets id 191. Red and green are both 135, so its colour packs to 0xFF878724.
        Simb = New clsSimbolo(succ, "D4104", 0, Color.FromArgb(255, 135, 135, 36).ToArgb)
        Simb.sTexto = "D4104 - Línea eléctrica de alta tensión de más de 15000 V"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D4105 gets id 192, and its colour packs to 0xFF44A276.
        Simb = New clsSimbolo(succ, "D4105", 0, Color.FromArgb(255, 68, 162, 118).ToArgb)
        Simb.sTexto = "D4105 - Línea eléctrica de media tensión entre 5000 y 15000 V"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D4106 gets id 193. Its green byte is at the maximum of 255, so its colour packs to
        ' 0xFF15FF68.
        Simb = New clsSimbolo(succ, "D4106", 0, Color.FromArgb(255, 21, 255, 104).ToArgb)
        Simb.sTexto = "D4106 - Línea eléctrica de baja tensión de menos de 5000 V"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D4107 gets id 194, and its colour packs to 0xFFCEA264.
        Simb = New clsSimbolo(succ, "D4107", 0, Color.FromArgb(255, 206, 162, 100).ToArgb)
        Simb.sTexto = "D4107 - Torre de tendido eléctrico"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 195 for D4108. Its colour packs to 0xFFFFD700, the same as D1110 at id 11.
        succ += 1
        ' Same colour as D1110.
        Simb = New clsSimbolo(succ, "D4108", 0, Color.FromArgb(255, 255, 215, 0).ToArgb)
        Simb.sTexto = "D4108 - Torre metálica"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D4109 gets id 196, and its colour packs to 0xFF37B423.
        Simb = New clsSimbolo(succ, "D4109", 0, Color.FromArgb(255, 55, 180, 35).ToArgb)
        Simb.sTexto = "D4109 - Poste de hormigón"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D4110 gets id 197, and its colour packs to 0xFFFC7A5E.
        Simb = New clsSimbolo(succ, "D4110", 0, Color.FromArgb(255, 252, 122, 94).ToArgb)
        Simb.sTexto = "D4110 - Poste de madera con luz"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D4111 gets id 198, and its colour packs to 0xFF27069A.
        Simb = New clsSimbolo(succ, "D4111", 0, Color.FromArgb(255, 39, 6, 154).ToArgb)
        Simb.sTexto = "D4111 - Transformador de red eléctrica"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D4112 gets id 199, and its colour packs to 0xFF7642B9.
        Simb = New clsSimbolo(succ, "D4112", 0, Color.FromArgb(255, 118, 66, 185).ToArgb)
        Simb.sTexto = "D4112 - Registro de red eléctrica"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D4113 gets id 200, the last of the 14 D41xx entries. Its colour packs to 0xFF6DD264.
        Simb = New clsSimbolo(succ, "D4113", 0, Color.FromArgb(255, 109, 210, 100).ToArgb)
        Simb.sTexto = "D4113 - Poste tendido eléctrico"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D4200 gets id 201, and its colour packs to 0xFF559A2D.
        Simb = New clsSimbolo(succ, "D4200", 0, Color.FromArgb(255, 85, 154, 45).ToArgb)
        Simb.sTexto = "D4200 - Tendido telefónico urbano"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D4201 gets id 202, and its colour packs to 0xFFAD5E23.
        Simb = New clsSimbolo(succ, "D4201", 0, Color.FromArgb(255, 173, 94, 35).ToArgb)
        Simb.sTexto = "D4201 -  Línea telefónica"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D4202 gets id 203, and its colour packs to 0xFF41DCAF.
        Simb = New clsSimbolo(succ, "D4202", 0, Color.FromArgb(255, 65, 220, 175).ToArgb)
        Simb.sTexto = "D4202 - Poste de línea telefónica"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D4203 gets id 204, and its colour packs to 0xFF1AB235.
        Simb = New clsSimbolo(succ, "D4203", 0, Color.FromArgb(255, 26, 178, 53).ToArgb)
        Simb.sTexto = "D4203 - Registro de red telefónica"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D4300 gets id 205, and its colour packs to 0xFF38F3F4.
        Simb = New clsSimbolo(succ, "D4300", 0, Color.FromArgb(255, 56, 243, 244).ToArgb)
        Simb.sTexto = "D4300 - Conducción de agua sobre rasante"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 206 for D4301. Its colour packs to 0xFFBDB76A, matching D1141 at id 42.
        succ += 1
        ' Same colour as D1141.
        Simb = New clsSimbolo(succ, "D4301", 0, Color.FromArgb(255, 189, 183, 106).ToArgb)
        Simb.sTexto = "D4301 - Depósito elevado"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 207 for D4302. Its colour packs to 0xFFF7B467, matching D1143 at id 44.
        succ += 1
        ' Same colour as D1143.
        Simb = New clsSimbolo(succ, "D4302", 0, Color.FromArgb(255, 247, 180, 103).ToArgb)
        Simb.sTexto = "D4302 - Depósito a nivel"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D4303 gets id 208, and its colour packs to 0xFFAB0581.
        Simb = New clsSimbolo(succ, "D4303", 0, Color.FromArgb(255, 171, 5, 129).ToArgb)
        Simb.sTexto = "D4303 - Registro de red de abastecimiento de aguas"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D4304 gets id 209, and its colour packs to 0xFF297AD7.
        Simb = New clsSimbolo(succ, "D4304", 0, Color.FromArgb(255, 41, 122, 215).ToArgb)
        Simb.sTexto = "D4304 - Boca de riego"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D4305 gets id 210, and its colour packs to 0xFF349543.
        Simb = New clsSimbolo(succ, "D4305", 0, Color.FromArgb(255, 52, 149, 67).ToArgb)
        Simb.sTexto = "D4305 - Boca de extinción de incendios / toma hidra."
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D4306 gets id 211, and its colour packs to 0xFFD19A5B.
        Simb = New clsSimbolo(succ, "D4306", 0, Color.FromArgb(255, 209, 154, 91).ToArgb)
        Simb.sTexto = "D4306 - Conducción de aguas residuales sobre rasante"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D4307 gets id 212, and its colour packs to 0xFF5668C0.
        Simb = New clsSimbolo(succ, "D4307", 0, Color.FromArgb(255, 86, 104, 192).ToArgb)
        Simb.sTexto = "D4307 - Registro red de alcantarillado"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D4308 gets id 213, and its colour packs to 0xFFC008BD.
        Simb = New clsSimbolo(succ, "D4308", 0, Color.FromArgb(255, 192, 8, 189).ToArgb)
        Simb.sTexto = "D4308 - Registro alcantarillado con sumidero"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D4309 gets id 214, and its colour packs to 0xFFEDED1A.
        Simb = New clsSimbolo(succ, "D4309", 0, Color.FromArgb(255, 237, 237, 26).ToArgb)
        Simb.sTexto = "D4309 - Sumidero / albañal"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D4310 gets id 215, and its colour packs to 0xFF8C7D1D.
        Simb = New clsSimbolo(succ, "D4310", 0, Color.FromArgb(255, 140, 125, 29).ToArgb)
        Simb.sTexto = "D4310 - Depósito a nivel (obra)"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D4500 gets id 216, directly after D4310, with no D44xx entries between them. Its colour
        ' packs to 0xFF4BA162.
        Simb = New clsSimbolo(succ, "D4500", 0, Color.FromArgb(255, 75, 161, 98).ToArgb)
        Simb.sTexto = "D4500 - Gaseoducto"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D4501 gets id 217, and its colour packs to 0xFF37CA04.
        Simb = New clsSimbolo(succ, "D4501", 0, Color.FromArgb(255, 55, 202, 4).ToArgb)
        Simb.sTexto = "D4501 - Conducción de gas sobre rasante"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D4502 gets id 218, and its colour packs to 0xFFBB555B.
        Simb = New clsSimbolo(succ, "D4502", 0, Color.FromArgb(255, 187, 85, 91).ToArgb)
        Simb.sTexto = "D4502 - Registro de conducción de gas"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D4503 gets id 219, and its colour packs to 0xFF1F75AC.
        Simb = New clsSimbolo(succ, "D4503", 0, Color.FromArgb(255, 31, 117, 172).ToArgb)
        Simb.sTexto = "D4503 - Refinería o instalaciones de proceso de combustible"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D4504 gets id 220, and its colour packs to 0xFF24BA0B.
        Simb = New clsSimbolo(succ, "D4504", 0, Color.FromArgb(255, 36, 186, 11).ToArgb)
        Simb.sTexto = "D4504 - Depósito de combustible"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D4505 gets id 221, and its colour packs to 0xFF9D4F11.
        Simb = New clsSimbolo(succ, "D4505", 0, Color.FromArgb(255, 157, 79, 17).ToArgb)
        Simb.sTexto = "D4505 - Conducción de combustible"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 222 for D4601. Its colour packs to 0xFF15D3D8.
        succ += 1
        ' This group starts at D4601 with no D4600. Codes and ids do not step together, so ids
        ' should be looked up, not derived.
        Simb = New clsSimbolo(succ, "D4601", 0, Color.FromArgb(255, 21, 211, 216).ToArgb)
        Simb.sTexto = "D4601 - Repetidor de comunicaciones (caseta)"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D4602 gets id 223, and its colour packs to 0xFF7DE96F.
        Simb = New clsSimbolo(succ, "D4602", 0, Color.FromArgb(255, 125, 233, 111).ToArgb)
        Simb.sTexto = "D4602 - Antena"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 224 for D4701. Its colour packs to 0xFF9E9149.
        succ += 1
        ' This group starts at D4701 with no D4700.
        Simb = New clsSimbolo(succ, "D4701", 0, Color.FromArgb(255, 158, 145, 73).ToArgb)
        Simb.sTexto = "D4701 - Otras conducciones sobre rasante"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D4702 gets id 225, and its colour packs to 0xFF045185.
        Simb = New clsSimbolo(succ, "D4702", 0, Color.FromArgb(255, 4, 81, 133).ToArgb)
        Simb.sTexto = "D4702 - Registro indeterminado"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D4703 gets id 226, and its colour packs to 0xFF518218.
        Simb = New clsSimbolo(succ, "D4703", 0, Color.FromArgb(255, 81, 130, 24).ToArgb)
        Simb.sTexto = "D4703 - Poste"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D4800 gets id 227, the last D4xxx entry. Its colour packs to 0xFF2BC27D.
        Simb = New clsSimbolo(succ, "D4800", 0, Color.FromArgb(255, 43, 194, 125).ToArgb)
        Simb.sTexto = "D4800 - Otros textos de líneas de conducción"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 228 for D5100. Its colour packs to 0xFFCEC295.
        succ += 1
        ' The relief group starts at id 228. D5100 and D5101 reuse the colours of D1144 and D1145.
        Simb = New clsSimbolo(succ, "D5100", 0, Color.FromArgb(255, 206, 194, 149).ToArgb)
        Simb.sTexto = "D5100 - Curva de nivel normal"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D5101 gets id 229 and packs to 0xFFCD9B1C, matching D1145 at id 46.
        Simb = New clsSimbolo(succ, "D5101", 0, Color.FromArgb(255, 205, 155, 28).ToArgb)
        Simb.sTexto = "D5101 - Curva de nivel maestra"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D5102 gets id 230 and packs to 0xFFF0E68C, matching D1150 at id 51.
        Simb = New clsSimbolo(succ, "D5102", 0, Color.FromArgb(255, 240, 230, 140).ToArgb)
        Simb.sTexto = "D5102 - Curva de depresión normal"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D5103 gets id 231, and its colour packs to 0xFF10A9B7.
        Simb = New clsSimbolo(succ, "D5103", 0, Color.FromArgb(255, 16, 169, 183).ToArgb)
        Simb.sTexto = "D5103 - Curva de depresión maestra"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D5104 gets id 232, and its colour packs to 0xFFB1E16B.
        Simb = New clsSimbolo(succ, "D5104", 0, Color.FromArgb(255, 177, 225, 107).ToArgb)
        Simb.sTexto = "D5104 - Curva intercalar"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D5105 gets id 233 and packs to 0xFFA7AF5D, matching D1205 at id 59.
        Simb = New clsSimbolo(succ, "D5105", 0, Color.FromArgb(255, 167, 175, 93).ToArgb)
        Simb.sTexto = "D5105 - Línea de desmonte"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D5106 gets id 234, and its colour packs to 0xFF782FCE.
        Simb = New clsSimbolo(succ, "D5106", 0, Color.FromArgb(255, 120, 47, 206).ToArgb)
        Simb.sTexto = "D5106 - Línea de terraplén"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D5107 gets id 235, and its colour packs to 0xFF5D0CC1.
        Simb = New clsSimbolo(succ, "D5107", 0, Color.FromArgb(255, 93, 12, 193).ToArgb)
        Simb.sTexto = "D5107 - Línea de talud"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 236 for D5108. Its packed colour is 0xFFrrD770, where rr is nJusD in hex.
        succ += 1
        ' The red component comes from nJusD. This is the only relief entry whose colour is not
        ' fixed in the source.
        Simb = New clsSimbolo(succ, "D5108", 0, Color.FromArgb(255, nJusD, 215, 112).ToArgb)
        Simb.sTexto = "D5108 - Escarpado alto"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D5109 gets id 237, and its colour packs to 0xFFAA6420.
        Simb = New clsSimbolo(succ, "D5109", 0, Color.FromArgb(255, 170, 100, 32).ToArgb)
        Simb.sTexto = "D5109 - Escarpado pie"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D5110 gets id 238, and its colour packs to 0xFFEA9B2D.
        Simb = New clsSimbolo(succ, "D5110", 0, Color.FromArgb(255, 234, 155, 45).ToArgb)
        Simb.sTexto = "D5110 - Zanja"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D5111 gets id 239, and its colour packs to 0xFF43B8A1.
        Simb = New clsSimbolo(succ, "D5111", 0, Color.FromArgb(255, 67, 184, 161).ToArgb)
        Simb.sTexto = "D5111 - Acantilado"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D5112 gets id 240 and packs to 0xFFC09057, matching D1500 at id 81.
        Simb = New clsSimbolo(succ, "D5112", 0, Color.FromArgb(255, 192, 144, 87).ToArgb)
        Simb.sTexto = "D5112 - Bancal"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D5113 gets id 241, and its colour packs to 0xFFEA1FF3.
        Simb = New clsSimbolo(succ, "D5113", 0, Color.FromArgb(255, 234, 31, 243).ToArgb)
        Simb.sTexto = ""
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D5114 gets id 242, and its colour packs to 0xFFA59D4A.
        Simb = New clsSimbolo(succ, "D5114", 0, Color.FromArgb(255, 165, 157, 74).ToArgb)
        Simb.sTexto = "D5114 - Vertedero"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D5115 gets id 243, and its colour packs to 0xFF4ED96B.
        Simb = New clsSimbolo(succ, "D5115", 0, Color.FromArgb(255, 78, 217, 107).ToArgb)
        Simb.sTexto = "D5115 - Escombrera"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D5116 gets id 244 and packs to 0xFF8B4412, matching D1502 at id 83.
        Simb = New clsSimbolo(succ, "D5116", 0, Color.FromArgb(255, 139, 68, 18).ToArgb)
        Simb.sTexto = "D5116 - Cantera"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D5117 gets id 245, the last of the 18 D51xx entries. Its colour packs to 0xFF5AD27A.
        Simb = New clsSimbolo(succ, "D5117", 0, Color.FromArgb(255, 90, 210, 122).ToArgb)
        Simb.sTexto = "D5117 - Mina"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D5200 gets id 246 and packs to 0xFFAC9500, matching D1504 at id 85.
        Simb = New clsSimbolo(succ, "D5200", 0, Color.FromArgb(255, 172, 149, 0).ToArgb)
        Simb.sTexto = "D5200 - Punto acotado"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D5201 gets id 247, and its colour packs to 0xFFD85027.
        Simb = New clsSimbolo(succ, "D5201", 0, Color.FromArgb(255, 216, 80, 39).ToArgb)
        Simb.sTexto = "D5201 - Punto acotado en edificaciones"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D5202 gets id 248, and its colour packs to 0xFF1A449D.
        Simb = New clsSimbolo(succ, "D5202", 0, Color.FromArgb(255, 26, 68, 157).ToArgb)
        Simb.sTexto = "D5202 - Cerro"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D5203 gets id 249. Its red byte is 0, so its colour packs to 0xFF0098E4.
        Simb = New clsSimbolo(succ, "D5203", 0, Color.FromArgb(255, 0, 152, 228).ToArgb)
        Simb.sTexto = "D5203 - Collado"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D5204 gets id 250, and its colour packs to 0xFF5FC415.
        Simb = New clsSimbolo(succ, "D5204", 0, Color.FromArgb(255, 95, 196, 21).ToArgb)
        Simb.sTexto = "D5204 - Puerto de montaña"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D5205 gets id 251, and its colour packs to 0xFFCD5176.
        Simb = New clsSimbolo(succ, "D5205", 0, Color.FromArgb(255, 205, 81, 118).ToArgb)
        Simb.sTexto = "D5205 - Hoyas"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D5206 gets id 252, and its colour packs to 0xFF51AED2.
        Simb = New clsSimbolo(succ, "D5206", 0, Color.FromArgb(255, 81, 174, 210).ToArgb)
        Simb.sTexto = "D5206 - Otros puntos acotados"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 253 for D5700. Its colour packs to 0xFFCDD458.
        succ += 1
        ' D5700 and D5703 are the only D57xx entries. They close the relief group before D6100.
        Simb = New clsSimbolo(succ, "D5700", 0, Color.FromArgb(255, 205, 212, 88).ToArgb)
        Simb.sTexto = "D5700 - Otros textos de Vegetación y Accidentes Geográficos"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D5703 gets id 254 and follows D5700 with no D5701 or D5702 between them. Its colour
        ' packs to 0xFF7C3FB8.
        Simb = New clsSimbolo(succ, "D5703", 0, Color.FromArgb(255, 124, 63, 184).ToArgb)
        Simb.sTexto = "D5703 - Texto de punto acotado y de curva de nivel"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 255 for D6100. Its colour packs to 0xFF688B68, matching D2101 at id 93.
        succ += 1
        ' The land use and vegetation group starts at id 255.
        Simb = New clsSimbolo(succ, "D6100", 0, Color.FromArgb(255, 104, 139, 104).ToArgb)
        Simb.sTexto = "D6100 - Límite de parcela-cultivo"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D6101 gets id 256, and its colour packs to 0xFF4D9B3D.
        Simb = New clsSimbolo(succ, "D6101", 0, Color.FromArgb(255, 77, 155, 61).ToArgb)
        Simb.sTexto = "D6101 - Límite de parcela/descuento rústica"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D6102 gets id 257 and packs to 0xFF8B6813, matching D2103 at id 95.
        Simb = New clsSimbolo(succ, "D6102", 0, Color.FromArgb(255, 139, 104, 19).ToArgb)
        Simb.sTexto = "D6102 - Materialización no clasificada o indeterminada"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D6103 gets id 258, and its colour packs to 0xFFF66551.
        Simb = New clsSimbolo(succ, "D6103", 0, Color.FromArgb(255, 246, 101, 81).ToArgb)
        Simb.sTexto = "D6103 - Edificación en límite de polígono/parcela/subparcela"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D6104 gets id 259 and packs to 0xFF8B8B00, matching D2108 at id 100.
        Simb = New clsSimbolo(succ, "D6104", 0, Color.FromArgb(255, 139, 139, 0).ToArgb)
        Simb.sTexto = "D6104 - Línea/perímetro de zona deportiva"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 260 for D6105. Its packed colour is 0xFFrr9F21, where rr is nJusI in hex.
        succ += 1
        ' The red component comes from nJusI, as it does for D1304. Any change to that value
        ' recolours both entries together.
        Simb = New clsSimbolo(succ, "D6105", 0, Color.FromArgb(255, nJusI, 159, 33).ToArgb)
        Simb.sTexto = "D6105 - Línea/perímetro de zona industrial"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D6106 gets id 261, and its colour packs to 0xFF3348B8.
        Simb = New clsSimbolo(succ, "D6106", 0, Color.FromArgb(255, 51, 72, 184).ToArgb)
        Simb.sTexto = "D6106 - Línea/perímetro de zona militar"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D6107 gets id 262, and its colour packs to 0xFF4D58D9.
        Simb = New clsSimbolo(succ, "D6107", 0, Color.FromArgb(255, 77, 88, 217).ToArgb)
        Simb.sTexto = "D6107 - Línea/perímetro de zona portuaria"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D6108 gets id 263, and its colour packs to 0xFFFD657B.
        Simb = New clsSimbolo(succ, "D6108", 0, Color.FromArgb(255, 253, 101, 123).ToArgb)
        Simb.sTexto = "D6108 - Línea/perímetro de zona franca"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D6109 gets id 264, and its colour packs to 0xFFB032F6.
        Simb = New clsSimbolo(succ, "D6109", 0, Color.FromArgb(255, 176, 50, 246).ToArgb)
        Simb.sTexto = "D6109 - Línea/perímetro de zona escolar/universitaria"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D6110 gets id 265, and its colour packs to 0xFF0E25B4.
        Simb = New clsSimbolo(succ, "D6110", 0, Color.FromArgb(255, 14, 37, 180).ToArgb)
        Simb.sTexto = "D6110 - Línea/perímetro de zona comercial"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D6111 gets id 266, and its colour packs to 0xFFCB6306.
        Simb = New clsSimbolo(succ, "D6111", 0, Color.FromArgb(255, 203, 99, 6).ToArgb)
        Simb.sTexto = "D6111 - Línea/perímetro de zona marítimo terrester"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D6112 gets id 267, and its colour packs to 0xFF4702AD.
        Simb = New clsSimbolo(succ, "D6112", 0, Color.FromArgb(255, 71, 2, 173).ToArgb)
        Simb.sTexto = "D6112 - Línea/perímetro de zona verde"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 268 for D6113. Its colour packs to 0xFFFEFAC2, matching D2109 at id 101.
        succ += 1
        ' Same colour as D2109.
        Simb = New clsSimbolo(succ, "D6113", 0, Color.FromArgb(255, 254, 250, 194).ToArgb)
        Simb.sTexto = "D6113 - Línea/perímetro de zona arbolada"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 269 for D6114. Its colour packs to 0xFFBDAF56, matching D2213 at id 126.
        succ += 1
        ' Same colour as D2213.
        Simb = New clsSimbolo(succ, "D6114", 0, Color.FromArgb(255, 189, 175, 86).ToArgb)
        Simb.sTexto = "D6114 - Invernadero"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D6115 gets id 270, and its colour packs to 0xFFB7308E.
        Simb = New clsSimbolo(succ, "D6115", 0, Color.FromArgb(255, 183, 48, 142).ToArgb)
        Simb.sTexto = "D6115 - Límite de dominios públicos"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D6116 gets id 271, and its colour packs to 0xFF674EF1.
        Simb = New clsSimbolo(succ, "D6116", 0, Color.FromArgb(255, 103, 78, 241).ToArgb)
        Simb.sTexto = "D6116 - Mojón de zona de dominio público"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 272 for D6117. Its packed colour is 0xFF3EggB1, where gg is nJusD in hex.
        succ += 1
        ' The green component comes from nJusD. The same 0 to 255 limit of Color.FromArgb applies.
        Simb = New clsSimbolo(succ, "D6117", 0, Color.FromArgb(255, 62, nJusD, 177).ToArgb)
        Simb.sTexto = "D6117 - Límite de suelos públicos"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D6118 gets id 273, and its colour packs to 0xFF4537A2.
        Simb = New clsSimbolo(succ, "D6118", 0, Color.FromArgb(255, 69, 55, 162).ToArgb)
        Simb.sTexto = "D6118 - Árbol aislado"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D6119 gets id 274, and its colour packs to 0xFF666FF6.
        Simb = New clsSimbolo(succ, "D6119", 0, Color.FromArgb(255, 102, 111, 246).ToArgb)
        Simb.sTexto = "D6119 - Palmera aislada"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 275 for D6121. Its colour packs to 0xFFDBCD00, matching D2221 at id 134.
        succ += 1
        ' There is no D6120 entry. D6121 takes the id right after D6119.
        Simb = New clsSimbolo(succ, "D6121", 0, Color.FromArgb(255, 219, 205, 0).ToArgb)
        Simb.sTexto = "D6121 - Cortafuegos"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D6200 gets id 276, and its colour packs to 0xFFE30480.
        Simb = New clsSimbolo(succ, "D6200", 0, Color.FromArgb(255, 227, 4, 128).ToArgb)
        Simb.sTexto = "D6200 - Monte alto"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D6201 gets id 277, and its colour packs to 0xFFE00B03.
        Simb = New clsSimbolo(succ, "D6201", 0, Color.FromArgb(255, 224, 11, 3).ToArgb)
        Simb.sTexto = "D6201 - Monte bajo"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D6202 gets id 278, and its colour packs to 0xFF938910.
        Simb = New clsSimbolo(succ, "D6202", 0, Color.FromArgb(255, 147, 137, 16).ToArgb)
        Simb.sTexto = "D6202 - Monte alto y bajo"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D6203 gets id 279, and its colour packs to 0xFF917B07.
        Simb = New clsSimbolo(succ, "D6203", 0, Color.FromArgb(255, 145, 123, 7).ToArgb)
        Simb.sTexto = "D6203 - Coníferas"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D6204 gets id 280, and its colour packs to 0xFF3B27A7.
        Simb = New clsSimbolo(succ, "D6204", 0, Color.FromArgb(255, 59, 39, 167).ToArgb)
        Simb.sTexto = "D6204 - Frondosas"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D6205 gets id 281, and its colour packs to 0xFF3EFBFD.
        Simb = New clsSimbolo(succ, "D6205", 0, Color.FromArgb(255, 62, 251, 253).ToArgb)
        Simb.sTexto = "D6205 - Repoblación forestal"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D6206 gets id 282, and its colour packs to 0xFF0C8423.
        Simb = New clsSimbolo(succ, "D6206", 0, Color.FromArgb(255, 12, 132, 35).ToArgb)
        Simb.sTexto = "D6206 - Terreno cultivado"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D6207 gets id 283, and its colour packs to 0xFFD2247C.
        Simb = New clsSimbolo(succ, "D6207", 0, Color.FromArgb(255, 210, 36, 124).ToArgb)
        Simb.sTexto = "D6207 - Cítricos"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D6208 gets id 284, and its colour packs to 0xFF885D00.
        Simb = New clsSimbolo(succ, "D6208", 0, Color.FromArgb(255, 136, 93, 0).ToArgb)
        Simb.sTexto = "D6208 - Erial"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D6209 gets id 285, and its colour packs to 0xFF92F558.
        Simb = New clsSimbolo(succ, "D6209", 0, Color.FromArgb(255, 146, 245, 88).ToArgb)
        Simb.sTexto = "D6209 - Frutales"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D6210 gets id 286, and its colour packs to 0xFF287AA8.
        Simb = New clsSimbolo(succ, "D6210", 0, Color.FromArgb(255, 40, 122, 168).ToArgb)
        Simb.sTexto = "D6210 - Huerta"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D6211 gets id 287, and its colour packs to 0xFF53AE8B.
        Simb = New clsSimbolo(succ, "D6211", 0, Color.FromArgb(255, 83, 174, 139).ToArgb)
        Simb.sTexto = "D6211 - Palmeras"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D6212 gets id 288, and its colour packs to 0xFF19BE22.
        Simb = New clsSimbolo(succ, "D6212", 0, Color.FromArgb(255, 25, 190, 34).ToArgb)
        Simb.sTexto = "D6212 - Prad"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D6213 gets id 289, and its colour packs to 0xFF6B3985.
        Simb = New clsSimbolo(succ, "D6213", 0, Color.FromArgb(255, 107, 57, 133).ToArgb)
        Simb.sTexto = "D6213 - Regadío"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D6214 gets id 290, and its colour packs to 0xFF4BCC92.
        Simb = New clsSimbolo(succ, "D6214", 0, Color.FromArgb(255, 75, 204, 146).ToArgb)
        Simb.sTexto = "D6214 - Secano"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D6215 gets id 291, and its colour packs to 0xFF2D9411.
        Simb = New clsSimbolo(succ, "D6215", 0, Color.FromArgb(255, 45, 148, 17).ToArgb)
        Simb.sTexto = "D6215 - Terreno cultivado y frutales"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D6216 gets id 292, and its colour packs to 0xFFF038BC.
        Simb = New clsSimbolo(succ, "D6216", 0, Color.FromArgb(255, 240, 56, 188).ToArgb)
        Simb.sTexto = "D6216 - Terreno cultivado y olivos"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D6217 gets id 293, and its colour packs to 0xFF77DA67.
        Simb = New clsSimbolo(succ, "D6217", 0, Color.FromArgb(255, 119, 218, 103).ToArgb)
        Simb.sTexto = "D6217 - Olivos"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D6218 gets id 294, and its colour packs to 0xFF377EF1.
        Simb = New clsSimbolo(succ, "D6218", 0, Color.FromArgb(255, 55, 126, 241).ToArgb)
        Simb.sTexto = "D6218 - Viñedos"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D6219 gets id 295, and its colour packs to 0xFFECF127.
        Simb = New clsSimbolo(succ, "D6219", 0, Color.FromArgb(255, 236, 241, 39).ToArgb)
        Simb.sTexto = "D6219 - Viñedos y frutales"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D6220 gets id 296, the last of the 21 D62xx entries from D6200. Its colour packs to
        ' 0xFF42F776.
        Simb = New clsSimbolo(succ, "D6220", 0, Color.FromArgb(255, 66, 247, 118).ToArgb)
        Simb.sTexto = "D6220 - Viñedos y olivos"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 297 for D6230, even though the code jumps by ten from D6220. Its colour
        ' packs to 0xFFC75CD9.
        succ += 1
        ' This description is the same as D5700's. The two entries differ only in code, id and
        ' colour.
        Simb = New clsSimbolo(succ, "D6230", 0, Color.FromArgb(255, 199, 92, 217).ToArgb)
        Simb.sTexto = "D6230 - Otros textos de Vegetación y Accidentes Geográficos"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D6300 gets id 298, the last D6xxx entry. Its colour packs to 0xFF56DA4F.
        Simb = New clsSimbolo(succ, "D6300", 0, Color.FromArgb(255, 86, 218, 79).ToArgb)
        Simb.sTexto = "D6300 - Toponimia general"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 299 for D7100. Its colour packs to 0xFF82D969.
        succ += 1
        ' The boundary group starts at id 299.
        Simb = New clsSimbolo(succ, "D7100", 0, Color.FromArgb(255, 130, 217, 105).ToArgb)
        Simb.sTexto = "D7100 - Límite de nación"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 300 for D7101. Its colour packs to 0xFFFEE9C5, matching D3100 at id 136.
        succ += 1
        ' Same colour as D3100.
        Simb = New clsSimbolo(succ, "D7101", 0, Color.FromArgb(255, 254, 233, 197).ToArgb)
        Simb.sTexto = "D7101 - Límite de provincia"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 301 for D7102. Its colour packs to 0xFFFFC7AE, matching D3105 at id 141.
        succ += 1
        ' Same colour as D3105.
        Simb = New clsSimbolo(succ, "D7102", 0, Color.FromArgb(255, 255, 199, 174).ToArgb)
        Simb.sTexto = "D7102 - Límite de municipio"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D7103 gets id 302, and its colour packs to 0xFFAE8406.
        Simb = New clsSimbolo(succ, "D7103", 0, Color.FromArgb(255, 174, 132, 6).ToArgb)
        Simb.sTexto = "D7103 - Límite de autonomía"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D7104 gets id 303, and its colour packs to 0xFFB40309.
        Simb = New clsSimbolo(succ, "D7104", 0, Color.FromArgb(255, 180, 3, 9).ToArgb)
        Simb.sTexto = "D7104 - Límite de comarca"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D7105 gets id 304, and its colour packs to 0xFF1B8773.
        Simb = New clsSimbolo(succ, "D7105", 0, Color.FromArgb(255, 27, 135, 115).ToArgb)
        Simb.sTexto = "D7105 - Límite de anejo"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 305 for D7107. Its colour packs to 0xFF905702.
        succ += 1
        ' There is no D7106 entry. D7107 takes the id right after D7105.
        Simb = New clsSimbolo(succ, "D7107", 0, Color.FromArgb(255, 144, 87, 2).ToArgb)
        Simb.sTexto = "D7107 - Límite de barrio"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D7108 gets id 306, and its colour packs to 0xFF8C6B41.
        Simb = New clsSimbolo(succ, "D7108", 0, Color.FromArgb(255, 140, 107, 65).ToArgb)
        Simb.sTexto = "D7108 - Perímetro de Parque Nacional"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D7109 gets id 307, and its colour packs to 0xFFCA2C88.
        Simb = New clsSimbolo(succ, "D7109", 0, Color.FromArgb(255, 202, 44, 136).ToArgb)
        Simb.sTexto = "D7109 - Perímetro de Parque Natural"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D7110 gets id 308, and its colour packs to 0xFFE2E562.
        Simb = New clsSimbolo(succ, "D7110", 0, Color.FromArgb(255, 226, 229, 98).ToArgb)
        Simb.sTexto = "D7110 - Mojón intermunicipal"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D7111 gets id 309, and its colour packs to 0xFF079253.
        Simb = New clsSimbolo(succ, "D7111", 0, Color.FromArgb(255, 7, 146, 83).ToArgb)
        Simb.sTexto = "D7111 - Mojón tres términos"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D7112 gets id 310, and its colour packs to 0xFF260683.
        Simb = New clsSimbolo(succ, "D7112", 0, Color.FromArgb(255, 38, 6, 131).ToArgb)
        Simb.sTexto = "D7112 - Mojón provincial"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D7113 gets id 311, and its colour packs to 0xFF2769DB.
        Simb = New clsSimbolo(succ, "D7113", 0, Color.FromArgb(255, 39, 105, 219).ToArgb)
        Simb.sTexto = "D7113 - Aduanas (puntual)"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D7114 gets id 312, the last of the 14 D7xxx entries. Its colour packs to 0xFF41E3AD.
        Simb = New clsSimbolo(succ, "D7114", 0, Color.FromArgb(255, 65, 227, 173).ToArgb)
        Simb.sTexto = "D7114 - Límite de planeamiento urbanístico"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 313 for D8101. Its colour packs to 0xFF96B44A.
        succ += 1
        ' The survey mark group starts at id 313. The list has no D8100 entry.
        Simb = New clsSimbolo(succ, "D8101", 0, Color.FromArgb(255, 150, 180, 74).ToArgb)
        Simb.sTexto = "D8101 - Vértice geodésico de primer orden"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D8102 gets id 314, and its colour packs to 0xFF805A39.
        Simb = New clsSimbolo(succ, "D8102", 0, Color.FromArgb(255, 128, 90, 57).ToArgb)
        Simb.sTexto = "8102 - Vértice geodésico de segundo orden"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D8103 gets id 315, and its colour packs to 0xFFAE9737.
        Simb = New clsSimbolo(succ, "D8103", 0, Color.FromArgb(255, 174, 151, 55).ToArgb)
        Simb.sTexto = "D8103 - Vértice geodésico de tercer orden"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D8104 gets id 316, and its colour packs to 0xFF504EAE.
        Simb = New clsSimbolo(succ, "D8104", 0, Color.FromArgb(255, 80, 78, 174).ToArgb)
        Simb.sTexto = "D8104 - Vértice geodésico de cuarto orden"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 317 for D8105. Its packed colour is 0xFF8Dgg92, where gg is nJusD in hex.
        succ = succ + 1
        ' The green component comes from nJusD. This line and D8107 raise succ with succ = succ +
        ' 1 rather than +=. The effect is the same, and the ids stay consecutive.
        Simb = New clsSimbolo(succ, "D8105", 0, Color.FromArgb(255, 141, nJusD, 146).ToArgb)
        Simb.sTexto = "D8105 - Vértice geodésico sin especificar"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D8106 gets id 318, and its colour packs to 0xFF64CBC0.
        Simb = New clsSimbolo(succ, "D8106", 0, Color.FromArgb(255, 100, 203, 192).ToArgb)
        Simb.sTexto = "D8106 - Vértice topográfico"
        arrS.Add(Simb)
        Simb = Nothing

        ' Same increment as everywhere else. It must still run exactly once, or D8107 and every
        ' later id would move.
        succ = succ + 1
        ' Same colour as D3106.
        Simb = New clsSimbolo(succ, "D8107", 0, Color.FromArgb(255, 165, 181, 84).ToArgb)
        ' This entry, D8107, holds id 319. Its colour packs to 0xFFA5B554, the same Int32 that
        ' D3106 gets at id 142.
        Simb.sTexto = "D8107 - Punto de apoyo. Punto de poligonal"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D8108 gets id 320, and its colour packs to 0xFF419392.
        Simb = New clsSimbolo(succ, "D8108", 0, Color.FromArgb(255, 65, 147, 146).ToArgb)
        Simb.sTexto = "D8108 - Punto de nivelación de alta precisión y de precisión"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D8109 gets id 321, and its colour packs to 0xFF72832D.
        Simb = New clsSimbolo(succ, "D8109", 0, Color.FromArgb(255, 114, 131, 45).ToArgb)
        Simb.sTexto = "D8109 - Punto de nivelación estable"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 322 for D8120. Its colour packs to 0xFF0D13E5.
        succ += 1
        ' Codes jump from D8109 to D8120 here, while ids go up by one as usual.
        Simb = New clsSimbolo(succ, "D8120", 0, Color.FromArgb(255, 13, 19, 229).ToArgb)
        Simb.sTexto = "D8120 - Punto de aerotriangulación (XYZ)"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D8121 gets id 323, and its colour packs to 0xFF176B9C.
        Simb = New clsSimbolo(succ, "D8121", 0, Color.FromArgb(255, 23, 107, 156).ToArgb)
        Simb.sTexto = "D8121 - Punto de aerotriangulación (XY)"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 324 for D8200. Its colour packs to 0xFFDA6600, matching D3107 at id 143.
        succ += 1
        ' Same colour as D3107.
        Simb = New clsSimbolo(succ, "D8200", 0, Color.FromArgb(255, 218, 102, 0).ToArgb)
        Simb.sTexto = "D8200 - Límite de hoja cartográfica"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' D8201 gets id 325, and its colour packs to 0xFFAD6D3D.
        Simb = New clsSimbolo(succ, "D8201", 0, Color.FromArgb(255, 173, 109, 61).ToArgb)
        Simb.sTexto = "D8201 - Malla hoja cartográfica"
        arrS.Add(Simb)
        Simb = Nothing

        ' succ becomes 326 for D8210. Its colour packs to 0xFF90DD25.
        succ += 1
        ' The last coded entry, id 326. "No Data" follows at 327.
        Simb = New clsSimbolo(succ, "D8210", 0, Color.FromArgb(255, 144, 221, 37).ToArgb)
        Simb.sTexto = "D8210 - Textos hoja cartográfica"
        arrS.Add(Simb)
        Simb = Nothing

        succ += 1
        ' This closing entry gets id 327, one past D8210 at 326. Its colour is opaque black,
        ' 0xFF000000, or -16777216 as an Int32. It is the only entry whose description does not
        ' begin with a code.
        Simb = New clsSimbolo(succ, "", 0, Color.FromArgb(255, 0, 0, 0).ToArgb)
        Simb.sTexto = "No Data"
        ' This last Add brings arrS.Count to 328. The final index, 327, equals succ, which
        ' confirms that every block raised succ exactly once.
        arrS.Add(Simb)
        Simb = Nothing
        ' Assigning to the function name sets the return value. The caller receives all 328
        ' entries, from the hidden id 0 entry through "No Data" at id 327, in the order they were
        ' added.
        nuevoProyectoPerso_bcn10 = arrS
    End Function

#End Region


End Module
