Imports funTrasero.funTrasero
Imports funGDI
Imports funGDI.funGDI
Imports funGene.funGene
Partial Public Module brimeTec


    ''' <summary>
    ''' Builds the fixed legend of 70 lithological units for a hydrogeological project. Each unit is
    ''' one clsSimbolo with a code label, a description in sTexto and two colours. Every unit
    ''' follows the same sequence: construct it, set sTexto, Add it to the list, clear the local,
    ''' then advance idSimbolo. The finished list becomes miCapa's legend.
    ''' </summary>
    Public Sub nuevoProyectoPerso_Hidro(ByRef miCapa As clsCapa)
        ' Entries are added in ascending numeric order of their unit codes, from 1 to 255. The
        ' codes are strings, so a text sort would put "10" before "2". Keep the numeric order by
        ' hand when inserting a unit.
        Dim listaSimbolos As New ArrayList
        ' Unit is one reused local, not one variable per entry. Every block reassigns it with New
        ' before setting sTexto. The block before it ends by setting Unit to Nothing, so a block
        ' that lost its New line would call sTexto on Nothing and throw a NullReferenceException,
        ' rather than quietly editing the previous unit.
        Dim Unit As clsSimbolo
        ' Starts at 0 and is advanced once after every Add, so each entry's id equals its
        ' zero-based index in listaSimbolos. The 70 entries get ids 0 to 69.
        Dim idSimbolo As Integer = 0

        ' Both colours are fully opaque ARGB values packed into an Integer by ToArgb. With alpha
        ' 255 the high bit is set, so the Integer is negative: FromArgb(255, 32, 32, 32) gives
        ' &HFF202020, which is -14671840, and FromArgb(255, 0, 192, 0) gives -16728064. The first
        ' colour varies by unit; the second is the same dark grey on every unit except "2". This
        ' cyan first colour is used only by unit "1".
        Unit = New clsSimbolo(idSimbolo, "1", 0, Color.FromArgb(255, 0, 192, 192).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        ' The description is set before Add, so the entry is already complete when it enters the
        ' list. Keep that order in new units.
        Unit.sTexto = "Fortunitas, veritas, metabasitas"
        ' ArrayList is untyped, so its items are stored and read back as Object, and a reader
        ' needs a cast to clsSimbolo to reach sTexto. Add always appends at the end, which is why
        ' the order of these blocks is the order of the finished legend.
        listaSimbolos.Add(Unit)
        ' Clearing the local does not remove or change the entry already held by listaSimbolos,
        ' and the next New replaces the local anyway.
        Unit = Nothing
        ' Advanced only after the Add, so the next unit's id is the index it will occupy in the
        ' list.
        idSimbolo += 1
        ' Unit "2" is the only one whose second colour is not dark grey; it uses (128, 64, 0)
        ' instead.
        Unit = New clsSimbolo(idSimbolo, "2", 0, Color.FromArgb(255, 0, 192, 0).ToArgb, 1, True, Color.FromArgb(255, 128, 64, 0).ToArgb, -1)
        ' Unit 2 has the same green first colour as units 5 and 9, so in colour it differs from
        ' them only by its second value. (128, 64, 0) packs to &HFF804000, which is -8372224.
        Unit.sTexto = "Cuarcitas, pizarras, filitas y calizas"
        ' Add returns the index it used, and that value is ignored here. It is 1 for this unit and
        ' always equals idSimbolo at this point, because the list starts empty and every block
        ' adds once and increments once. Comparing the two is an easy check when new blocks are
        ' added.
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        ' Red (192, 0, 0) packs to &HFFC00000, which is -4194304. It appears first here and is the
        ' first colour of 13 units in all: 3, 56, 57, 70, 77, 79, 83, 88, 91, 96, 101, 102 and
        ' 105.
        Unit = New clsSimbolo(idSimbolo, "3", 0, Color.FromArgb(255, 192, 0, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Areniscas, arcillas y yeso"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        ' Magenta (192, 0, 192) packs to &HFFC000C0, which is -4194112. Only four units use it: 4,
        ' 8, 10 and 11.
        Unit = New clsSimbolo(idSimbolo, "4", 0, Color.FromArgb(255, 192, 0, 192).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Arcillas, margas arenosas, calizas dolomíticas y yesos"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        ' The first colour repeats across units with the same description. Every "Calizas y
        ' dolomías" entry (5, 9, 12, 53, 59, 65) and every plain "Calizas" or "Dolomías" entry
        ' uses (0, 192, 0). Reuse the existing colour when adding a unit whose description is
        ' already in the list.
        Unit = New clsSimbolo(idSimbolo, "5", 0, Color.FromArgb(255, 0, 192, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        ' After this Add the list holds five entries, with ids 0 to 4 for codes "1" to "5". That
        ' run is the only stretch of the list where each code is its id plus one.
        Unit.sTexto = "Calizas y dolomías"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        ' Codes skip numbers (there is no "6"), so from here on the code no longer equals
        ' idSimbolo + 1; code "7" gets id 5. Inserting a unit in the middle shifts the id of every
        ' later entry by one. For example, adding "6" before this unit would move "7" from id 5 to
        ' id 6.
        Unit = New clsSimbolo(idSimbolo, "7", 0, Color.FromArgb(255, 0, 192, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Calizas dolomíticas, calizas  y pizarras"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        ' Code "8" gets id 6, two less than its code, because there is no "6". It is the second of
        ' the four magenta units.
        Unit = New clsSimbolo(idSimbolo, "8", 0, Color.FromArgb(255, 192, 0, 192).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Arcillas, areniscas, dolomías y yesos"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        Unit = New clsSimbolo(idSimbolo, "9", 0, Color.FromArgb(255, 0, 192, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        ' Descriptions are not unique; this text also appears for units 5, 12, 53, 59 and 65. Only
        ' the code string tells entries apart, and each code appears once in this list.
        Unit.sTexto = "Calizas y dolomías"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        ' Codes "10" and "11" get ids 8 and 9. With them the magenta set is complete, and no later
        ' unit uses (192, 0, 192).
        Unit = New clsSimbolo(idSimbolo, "10", 0, Color.FromArgb(255, 192, 0, 192).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Yesos y arcillas"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        Unit = New clsSimbolo(idSimbolo, "11", 0, Color.FromArgb(255, 192, 0, 192).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Yesos y dolomías"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        Unit = New clsSimbolo(idSimbolo, "12", 0, Color.FromArgb(255, 0, 192, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Calizas y dolomías"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        ' Units 13, 14, 15, 18 and 51 all carry the single word "Calizas" and identical
        ' constructor arguments apart from id and code. Nothing in their data separates them
        ' except those two values.
        Unit = New clsSimbolo(idSimbolo, "13", 0, Color.FromArgb(255, 0, 192, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Calizas"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        Unit = New clsSimbolo(idSimbolo, "14", 0, Color.FromArgb(255, 0, 192, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Calizas"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        Unit = New clsSimbolo(idSimbolo, "15", 0, Color.FromArgb(255, 0, 192, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Calizas"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        ' Yellow (192, 192, 0) packs to &HFFC0C000, which is -4145152. It is the second most used
        ' first colour, on 20 units: 16, 17, 24, 25, 34, 39, 43, 58, 63, 64, 74, 80, 82, 86, 93,
        ' 99, 107, 108, 110 and 255.
        Unit = New clsSimbolo(idSimbolo, "16", 0, Color.FromArgb(255, 192, 192, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Calizas con margas"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        Unit = New clsSimbolo(idSimbolo, "17", 0, Color.FromArgb(255, 192, 192, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Calizas y margas"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        Unit = New clsSimbolo(idSimbolo, "18", 0, Color.FromArgb(255, 0, 192, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Calizas"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        Unit = New clsSimbolo(idSimbolo, "19", 0, Color.FromArgb(255, 0, 192, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Calizas, calcarenitas y dolomías"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        ' Code "20" is the last entry of the unbroken run from 7 to 20 and gets id 18. The next
        ' code is "24" with id 19, so the distance between code and id jumps from 2 to 5 at that
        ' point.
        Unit = New clsSimbolo(idSimbolo, "20", 0, Color.FromArgb(255, 0, 192, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Calizas con calcarenitas, oolitos y areniscas"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        Unit = New clsSimbolo(idSimbolo, "24", 0, Color.FromArgb(255, 192, 192, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Margas arenosas, margocalizas y calizas"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        Unit = New clsSimbolo(idSimbolo, "25", 0, Color.FromArgb(255, 192, 192, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Margas y calizas margosas"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        ' This text matches unit 17 exactly, and both units use yellow, so the
        ' one-colour-per-description pattern also holds outside the green units.
        Unit = New clsSimbolo(idSimbolo, "34", 0, Color.FromArgb(255, 192, 192, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Calizas y margas"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        ' Green (0, 192, 0) is the most used first colour, on 32 of the 70 units. Together with 20
        ' yellow, 13 red, 4 magenta and the single cyan unit, that accounts for every entry.
        Unit = New clsSimbolo(idSimbolo, "35", 0, Color.FromArgb(255, 0, 192, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Calizas bioclásticas y dolomías"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        Unit = New clsSimbolo(idSimbolo, "39", 0, Color.FromArgb(255, 192, 192, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Margas arenosas, calizas arenosas, calcarenitas, calizas y margas"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        Unit = New clsSimbolo(idSimbolo, "40", 0, Color.FromArgb(255, 0, 192, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Calizas, calcarenitas, dolomías y arenas"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        Unit = New clsSimbolo(idSimbolo, "43", 0, Color.FromArgb(255, 192, 192, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Dolomías y margas dolomíticas"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        ' Units 45 and 49 both read "Dolomías" and have identical colours. They are another pair
        ' that only code and id tell apart.
        Unit = New clsSimbolo(idSimbolo, "45", 0, Color.FromArgb(255, 0, 192, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Dolomías"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        Unit = New clsSimbolo(idSimbolo, "47", 0, Color.FromArgb(255, 0, 192, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Calizas micríticas"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        Unit = New clsSimbolo(idSimbolo, "49", 0, Color.FromArgb(255, 0, 192, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Dolomías"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        Unit = New clsSimbolo(idSimbolo, "51", 0, Color.FromArgb(255, 0, 192, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Calizas"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        Unit = New clsSimbolo(idSimbolo, "53", 0, Color.FromArgb(255, 0, 192, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Calizas y dolomías"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        Unit = New clsSimbolo(idSimbolo, "55", 0, Color.FromArgb(255, 0, 192, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Calizas y calizas arenosas"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        ' Unit 56 gets id 32. It is the first red entry since unit 3, which has id 2, and it
        ' starts a red pair with 57.
        Unit = New clsSimbolo(idSimbolo, "56", 0, Color.FromArgb(255, 192, 0, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Margas, arcillas, calcarenitas, calizas arcillosas"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        Unit = New clsSimbolo(idSimbolo, "57", 0, Color.FromArgb(255, 192, 0, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Margas y margocalizas"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        Unit = New clsSimbolo(idSimbolo, "58", 0, Color.FromArgb(255, 192, 192, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Calizas y margocalizas"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        Unit = New clsSimbolo(idSimbolo, "59", 0, Color.FromArgb(255, 0, 192, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Calizas y dolomías"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        ' No unit whose text starts with "Margas" uses green; they are split between red and
        ' yellow. Here 63 and 64 are yellow while the neighbouring 56, 57 and 70 are red, so the
        ' leading word alone does not decide the colour.
        Unit = New clsSimbolo(idSimbolo, "63", 0, Color.FromArgb(255, 192, 192, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Margas, calizas, areniscas y calcarenitas bioclásticas"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        Unit = New clsSimbolo(idSimbolo, "64", 0, Color.FromArgb(255, 192, 192, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Margas, arenas y calizas"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        Unit = New clsSimbolo(idSimbolo, "65", 0, Color.FromArgb(255, 0, 192, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Calizas y dolomías"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        Unit = New clsSimbolo(idSimbolo, "66", 0, Color.FromArgb(255, 0, 192, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Calizas bioclásticas y pararrecifales y conglomerados"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        ' The colour follows each unit, not the first word of its text. Unit 69 begins with
        ' "Conglomerados" yet is green, while unit 74, plain "Conglomerados", is yellow.
        Unit = New clsSimbolo(idSimbolo, "68", 0, Color.FromArgb(255, 0, 192, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Calizas y conglomerados"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        Unit = New clsSimbolo(idSimbolo, "69", 0, Color.FromArgb(255, 0, 192, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Conglomerados, areniscas, arenas, arcillas, margas y calizas margosas"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        ' Unit 70 has id 42. Its text lists yesos, as the magenta units 4, 8, 10 and 11 do, yet it
        ' is red, so the colour is set per unit rather than by a word in sTexto.
        Unit = New clsSimbolo(idSimbolo, "70", 0, Color.FromArgb(255, 192, 0, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Margas, margocalizas, calizas arenosas, arcillas y yesos"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        Unit = New clsSimbolo(idSimbolo, "71", 0, Color.FromArgb(255, 0, 192, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Calizas paraarrecifales y calizas areno-arcillosas"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        Unit = New clsSimbolo(idSimbolo, "74", 0, Color.FromArgb(255, 192, 192, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Conglomerados"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        Unit = New clsSimbolo(idSimbolo, "75", 0, Color.FromArgb(255, 0, 192, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Calcarenitas bioclásticas y calizas pararrecifales"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        Unit = New clsSimbolo(idSimbolo, "77", 0, Color.FromArgb(255, 192, 0, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Margas, margocalizas, calizas margosas y calcarenitas"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        Unit = New clsSimbolo(idSimbolo, "79", 0, Color.FromArgb(255, 192, 0, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Margas y alternancia de margas y areniscas"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        Unit = New clsSimbolo(idSimbolo, "80", 0, Color.FromArgb(255, 192, 192, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Calizas margosas, margas, intercalaciones de calcarenitas"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        Unit = New clsSimbolo(idSimbolo, "82", 0, Color.FromArgb(255, 192, 192, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Margas, margocalizas y conglomerados"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        Unit = New clsSimbolo(idSimbolo, "83", 0, Color.FromArgb(255, 192, 0, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Margas, arcillas, conglomerados, calizas y arenas"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        Unit = New clsSimbolo(idSimbolo, "84", 0, Color.FromArgb(255, 0, 192, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Calcarenitas, calizas bioclásticas y areniscas"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        Unit = New clsSimbolo(idSimbolo, "86", 0, Color.FromArgb(255, 192, 192, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Conglomerados, calizas y arenas"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        Unit = New clsSimbolo(idSimbolo, "88", 0, Color.FromArgb(255, 192, 0, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Margas"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        Unit = New clsSimbolo(idSimbolo, "91", 0, Color.FromArgb(255, 192, 0, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Margas con areniscas y conglomerados"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        Unit = New clsSimbolo(idSimbolo, "93", 0, Color.FromArgb(255, 192, 192, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Conglomerados, arcillas, calizas y margas"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        Unit = New clsSimbolo(idSimbolo, "95", 0, Color.FromArgb(255, 0, 192, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Calizas, areniscas y conglomerados"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        ' Units 24 and 39 also open with "Margas arenosas" and are yellow, while this unit is red.
        ' Matching the opening words is not enough to pick the colour for a new unit.
        Unit = New clsSimbolo(idSimbolo, "96", 0, Color.FromArgb(255, 192, 0, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Margas arenosas, margas y arcillas"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        Unit = New clsSimbolo(idSimbolo, "99", 0, Color.FromArgb(255, 192, 192, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Calizas bioclásticas, areniscas y margas"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        ' Code "100" is the 60th entry, with id 59, and the first three-character code. Because
        ' the blocks are written in numeric order, it follows "99" here.
        Unit = New clsSimbolo(idSimbolo, "100", 0, Color.FromArgb(255, 0, 192, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Calizas y calcarenitas bioclásticas"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        Unit = New clsSimbolo(idSimbolo, "101", 0, Color.FromArgb(255, 192, 0, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Margas, limos y areniscas"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        Unit = New clsSimbolo(idSimbolo, "102", 0, Color.FromArgb(255, 192, 0, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Margas, arcillas, conglomerados arcillosos y areniscas y calizas margosas"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        Unit = New clsSimbolo(idSimbolo, "104", 0, Color.FromArgb(255, 0, 192, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Areniscas, calcarenitas y calizas"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        Unit = New clsSimbolo(idSimbolo, "105", 0, Color.FromArgb(255, 192, 0, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Margas con arenas y conglomerados"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        Unit = New clsSimbolo(idSimbolo, "107", 0, Color.FromArgb(255, 192, 192, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Conglomerados, areniscas y arcillas"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        Unit = New clsSimbolo(idSimbolo, "108", 0, Color.FromArgb(255, 192, 192, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Gravas, arenas, limos y arcillas"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        ' Code "110" is the 67th entry, with id 66. Only three entries follow it, with codes 245,
        ' 249 and 255 and ids 67, 68 and 69.
        Unit = New clsSimbolo(idSimbolo, "110", 0, Color.FromArgb(255, 192, 192, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Arcillas y limos, a veces con bolos"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        ' The codes jump from 110 to 245; the list stays in numeric order across the gap.
        Unit = New clsSimbolo(idSimbolo, "245", 0, Color.FromArgb(255, 0, 192, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Calizas y calcarenitas"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        Unit = New clsSimbolo(idSimbolo, "249", 0, Color.FromArgb(255, 0, 192, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        Unit.sTexto = "Calizas, dolomías y calcarenitas"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        idSimbolo += 1
        ' This is the last entry, with id 69. No idSimbolo += 1 follows it, so idSimbolo ends at
        ' 69, the last id used, not at the count of 70.
        Unit = New clsSimbolo(idSimbolo, "255", 0, Color.FromArgb(255, 192, 192, 0).ToArgb, 1, True, Color.FromArgb(255, 32, 32, 32).ToArgb, -1)
        ' Like unit 80, whose text also begins with "Calizas margosas", this unit uses yellow.
        ' That leaves the list's last entry consistent with the earlier one.
        Unit.sTexto = "Calizas margosas y margas"
        listaSimbolos.Add(Unit)
        Unit = Nothing
        ' MiLeyenda is set only here, after all 70 entries exist. If any constructor above throws,
        ' this method leaves MiLeyenda as it was. The method reads nothing from miCapa and never
        ' reassigns miCapa itself; it only sets this one member.
        miCapa.MiLeyenda = listaSimbolos


    End Sub


End Module
