' Each function turns one setting (a color, a window document's placement, a font or a map extent)
' into one text line that starts with a tag and the item number, such as "Color.3|". Every field
' after that is a label left-aligned to width nJusI and a value right-aligned to width nJusD, each
' followed by "|   ". The functions share no state besides those two widths and can be called in
' any order.
Option Explicit On
Option Strict On
Imports funGDI.funGDI
Imports funGene
Imports braraZo.braraZo
Imports System.Math
Imports System.Drawing

Partial Public Module brimeTec

#Region "Proyecto-I"
#Region "Color"
    Private Function grabaColor(ByVal nItem As Integer, ByVal miColor As Integer) As String
        Dim a As Integer
        Dim r As Integer
        Dim g As Integer
        Dim b As Integer
        color2ARGB(miColor, a, r, g, b)

        grabaColor = "Color." & nItem & "|   " & _
            AlinIzquierda("A:", nJusI) & AlinDerecha(CStr(a), nJusD) & "|   " & _
            AlinIzquierda("R:", nJusI) & AlinDerecha(CStr(r), nJusD) & "|   " & _
            AlinIzquierda("G:", nJusI) & AlinDerecha(CStr(g), nJusD) & "|   " & _
            AlinIzquierda("B:", nJusI) & AlinDerecha(CStr(b), nJusD) & "|"
        Return grabaColor
    End Function
#End Region
#Region "Tipo de Documento con ventana"
    Private Function grabaDocWin(ByVal nItem As Integer, ByVal nPropi As Integer, ByVal bOpen As Boolean, ByVal Left As Integer, ByVal Top As Integer, ByVal Ancho As Integer, ByVal Alto As Integer) As String
        Dim bOpenByte As Byte

        ' The open flag is written as the byte from cBool2Byte rather than as the text True or
        ' False.
        bOpenByte = cBool2Byte(bOpen)

        grabaDocWin = "DocWin." & nItem & "|   " & _
            AlinIzquierda("Owner:", nJusI) & AlinDerecha(CStr(nPropi), nJusD) & "|   " & _
            AlinIzquierda("Abierto:", nJusI) & AlinDerecha(CStr(bOpenByte), nJusD) & "|   " & _
            AlinIzquierda("X:", nJusI) & AlinDerecha(CStr(Left), nJusD) & "|   " & _
            AlinIzquierda("Y:", nJusI) & AlinDerecha(CStr(Top), nJusD) & "|   " & _
            AlinIzquierda("Ancho:", nJusI) & AlinDerecha(CStr(Ancho), nJusD) & "|   " & _
            AlinIzquierda("Alto:", nJusI) & AlinDerecha(CStr(Alto), nJusD) & "|"
        Return grabaDocWin
    End Function
#End Region
#Region "Fuente"
    Private Function grabaFuente(ByVal nItem As Integer, ByVal miFuente As Font) As String
        ' The font name is quoted and not padded. CStr on the style enum gives its number. The
        ' Color field writes nItem + 1, so font 3 writes 4.
        grabaFuente = "Fuente." & nItem & "|   Nombre: """ & miFuente.Name & """|   " & _
            AlinIzquierda("Estilo:", nJusI) & AlinDerecha(CStr(miFuente.Style), nJusD) & "|   " & _
            AlinIzquierda("Size:", nJusI) & AlinDerecha(CStr(miFuente.Size), nJusD) & "|   " & _
            AlinIzquierda("Color:", nJusI) & AlinDerecha(CStr(nItem + 1), nJusD) & "|"
        Return grabaFuente
    End Function
#End Region
#Region "MapExtent"
    Private Function grabaMapExtent(ByVal nItem As Integer, ByVal nPropi As Integer, ByVal rrr As clsGeoRectangulo) As String
        ' Top takes yMax and Bottom takes yMin. CInt rounds halves to even, so 2.5 is written as 2
        ' and 3.5 as 4.
        grabaMapExtent = "MapExten." & nItem & "|   " & _
            AlinIzquierda("Owner:", nJusI) & AlinDerecha(CStr(nPropi), nJusD) & "|   " & _
            AlinIzquierda("Left:", nJusI) & AlinDerecha(CStr(CInt(rrr.xMin)), nJusD) & "|   " & _
            AlinIzquierda("Top:", nJusI) & AlinDerecha(CStr(CInt(rrr.yMax)), nJusD) & "|   " & _
            AlinIzquierda("Right:", nJusI) & AlinDerecha(CStr(CInt(rrr.xMax)), nJusD) & "|   " & _
            AlinIzquierda("Bottom:", nJusI) & AlinDerecha(CStr(CInt(rrr.yMin)), nJusD) & "|"
        Return grabaMapExtent
    End Function
#End Region
#End Region
End Module
