' Builds the fixed legend of symbols for a new project that uses the bcn50 categories, returned as
' an ArrayList of clsSimbolo objects. Each entry gets a consecutive number from a running counter,
' a key string, an opaque ARGB colour packed into an Integer and a display label in sTexto. The
' list runs from a hidden "0" entry, through the D-coded categories, to a hidden "No Data" entry
' with an empty key. Callers receive a new list on every call, so changing it does not affect
' later calls.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Imports funGene
Imports funGDI
Imports funTrasero
Imports belroNor
Imports braraZo

Partial Public Module brimeTec


    ''' <summary>
    ''' Holds two strings, a layer name and a path; the function below does not use it.
    ''' </summary>
    Public Structure vCapaTema

        Dim NombreCapa As String
        Dim PathCapa As String

    End Structure


    ''' <summary>
    ''' Returns 16 symbols numbered 1 to 16 in the order they are added, so a symbol's number equals
    ''' its 1-based position in the list.
    ''' </summary>
    Public Function nuevoProyectoPerso_bcn50() As ArrayList

        Dim colSimbolos_bcn50 As ArrayList
        Dim ns As Integer
        Dim newSimbolo As clsSimbolo

        colSimbolos_bcn50 = New ArrayList

        ' Running symbol number; it is incremented before each constructor call, so the first
        ' symbol gets 1, not 0.
        ns = 0

        ns = ns + 1
        ' The "0" entry is added first and marked not visible, so it takes number 1 but is hidden.
        newSimbolo = New clsSimbolo(ns, "0", 0, System.Drawing.Color.FromArgb(255, 192, 100, 72).ToArgb(), 1, False)
        newSimbolo.sTexto = "0"
        newSimbolo.Visible = False
        colSimbolos_bcn50.Add(newSimbolo)
        newSimbolo = Nothing

        ns = ns + 1
        ' Each visible entry follows the same pattern: a key such as "D01", an opaque colour, and
        ' a label that repeats the key before the category name.
        newSimbolo = New clsSimbolo(ns, "D01", 0, System.Drawing.Color.FromArgb(255, 255, 215, 0).ToArgb(), 1, False)
        newSimbolo.sTexto = "D01 - ARROYO"
        ' Setting newSimbolo to Nothing after Add only clears the local variable; the list keeps
        ' its own reference to the object.
        colSimbolos_bcn50.Add(newSimbolo)
        newSimbolo = Nothing

        ns = ns + 1
        newSimbolo = New clsSimbolo(ns, "D02", 0, System.Drawing.Color.FromArgb(255, 189, 183, 106).ToArgb(), 1, False)
        newSimbolo.sTexto = "D02 - AUTOPISTA"
        colSimbolos_bcn50.Add(newSimbolo)
        newSimbolo = Nothing

        ns = ns + 1
        newSimbolo = New clsSimbolo(ns, "D03", 0, System.Drawing.Color.FromArgb(255, 247, 180, 103).ToArgb(), 1, False)
        newSimbolo.sTexto = "D03 - CANAL"
        colSimbolos_bcn50.Add(newSimbolo)
        newSimbolo = Nothing

        ns = ns + 1
        newSimbolo = New clsSimbolo(ns, "D04", 0, System.Drawing.Color.FromArgb(255, 206, 194, 149).ToArgb(), 1, False)
        newSimbolo.sTexto = "D04 - CARRETERA COMARCAL"
        colSimbolos_bcn50.Add(newSimbolo)
        newSimbolo = Nothing

        ns = ns + 1
        newSimbolo = New clsSimbolo(ns, "D05", 0, System.Drawing.Color.FromArgb(255, 205, 155, 28).ToArgb(), 1, False)
        newSimbolo.sTexto = "D05 - CARRETERA LOCAL"
        colSimbolos_bcn50.Add(newSimbolo)
        newSimbolo = Nothing

        ns = ns + 1
        newSimbolo = New clsSimbolo(ns, "D06", 0, System.Drawing.Color.FromArgb(255, 240, 230, 140).ToArgb(), 1, False)
        newSimbolo.sTexto = "D06 - CARRETERA NACIONAL"
        colSimbolos_bcn50.Add(newSimbolo)
        newSimbolo = Nothing

        ns = ns + 1
        newSimbolo = New clsSimbolo(ns, "D07", 0, System.Drawing.Color.FromArgb(255, 159, 45, 121).ToArgb(), 1, False)
        newSimbolo.sTexto = "D07 - COSTA"
        colSimbolos_bcn50.Add(newSimbolo)
        newSimbolo = Nothing

        ns = ns + 1
        newSimbolo = New clsSimbolo(ns, "D08", 0, System.Drawing.Color.FromArgb(255, 167, 175, 93).ToArgb(), 1, False)
        newSimbolo.sTexto = "D08 - CURVA NIVEL"
        colSimbolos_bcn50.Add(newSimbolo)
        newSimbolo = Nothing

        ' Keys go straight from D08 to D12, so D12 gets number 9; numbers follow the order of
        ' addition, not the digits in the key.
        ns = ns + 1
        newSimbolo = New clsSimbolo(ns, "D12", 0, System.Drawing.Color.FromArgb(255, 192, 144, 87).ToArgb(), 1, False)
        newSimbolo.sTexto = "D12 - EMBALSE"
        colSimbolos_bcn50.Add(newSimbolo)
        newSimbolo = Nothing

        ns = ns + 1
        newSimbolo = New clsSimbolo(ns, "D13", 0, System.Drawing.Color.FromArgb(255, 165, 118, 250).ToArgb(), 1, False)
        newSimbolo.sTexto = "D13 - LAGUNA"
        colSimbolos_bcn50.Add(newSimbolo)
        newSimbolo = Nothing

        ns = ns + 1
        newSimbolo = New clsSimbolo(ns, "D14", 0, System.Drawing.Color.FromArgb(255, 139, 68, 18).ToArgb(), 1, False)
        newSimbolo.sTexto = "D14 - LÍMITE MUNICIPAL"
        colSimbolos_bcn50.Add(newSimbolo)
        newSimbolo = Nothing

        ns = ns + 1
        newSimbolo = New clsSimbolo(ns, "D15", 0, System.Drawing.Color.FromArgb(255, 172, 149, 0).ToArgb(), 1, False)
        newSimbolo.sTexto = "D15 - NÚCLEO"
        colSimbolos_bcn50.Add(newSimbolo)
        newSimbolo = Nothing

        ns = ns + 1
        newSimbolo = New clsSimbolo(ns, "D16", 0, System.Drawing.Color.FromArgb(255, 13, 64, 229).ToArgb(), 1, False)
        newSimbolo.sTexto = "D16 - LÍMITE PROVINCIAL"
        colSimbolos_bcn50.Add(newSimbolo)
        newSimbolo = Nothing

        ns = ns + 1
        newSimbolo = New clsSimbolo(ns, "D17", 0, System.Drawing.Color.FromArgb(255, 104, 139, 104).ToArgb(), 1, False)
        newSimbolo.sTexto = "D17 - RÍO"
        colSimbolos_bcn50.Add(newSimbolo)
        newSimbolo = Nothing

        ns = ns + 1
        ' The last entry has an empty key and opaque black, takes number 16 and is hidden like the
        ' first.
        newSimbolo = New clsSimbolo(ns, "", 0, System.Drawing.Color.FromArgb(255, 0, 0, 0).ToArgb(), 1, False)
        newSimbolo.sTexto = "No Data"
        newSimbolo.Visible = False
        colSimbolos_bcn50.Add(newSimbolo)
        newSimbolo = Nothing


        ' Returns the list through the function name.
        nuevoProyectoPerso_bcn50 = colSimbolos_bcn50

    End Function


End Module
