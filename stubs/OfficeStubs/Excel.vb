' Stand-in for Microsoft Excel, not the real program. This machine has no Excel and no COM, so
' these classes keep workbooks in memory: a cell gives back what the code wrote into it, the way
' Excel stores it (numbers as Double, text after a leading apostrophe as text). Nothing is shown,
' no formula is calculated (a formula cell reads back as its formula text) and no workbook file
' is read or written. Formatting calls (fonts, borders, colours, widths) accept their values and
' change no cell.
' Only the types and members that the suite uses are here.

Imports System.Globalization
Imports System.Runtime.InteropServices

Namespace Microsoft.Office.Interop.Excel

    Public Enum XlBorderWeight
        xlHairline = 1
        xlThin = 2
        xlMedium = -4138
    End Enum

    Public Enum XlColorIndex
        xlColorIndexAutomatic = -4105
    End Enum

    Public Enum XlHAlign
        xlHAlignCenter = -4108
        xlHAlignLeft = -4131
        xlHAlignRight = -4152
    End Enum

    Public Enum XlVAlign
        xlVAlignJustify = -4130
    End Enum

    Public Enum XlPattern
        xlPatternSolid = 1
        xlPatternCrissCross = 16
        xlPatternUp = -4162
    End Enum

    Public Enum XlDirection
        xlUp = -4162
    End Enum

    ''' <summary>
    ''' The stand-in's errors come as COMException with Excel's usual HRESULT, as the real
    ''' interop raises them.
    ''' </summary>
    Friend Module ErroresExcel
        Friend Function ErrorExcel(ByVal mensaje As String) As COMException
            Return New COMException("Excel (stand-in): " & mensaje, &H800A03EC)
        End Function
    End Module

    ''' <summary>
    ''' The application. Its sheets have the size of Excel 2003 (65536 rows, 256 columns), the
    ''' size the suite's code counts on, and Version says so.
    ''' </summary>
    <ProgId("Excel.Application")>
    Public Class Application
        Private ReadOnly mLibros As Workbooks

        Public Sub New()
            mLibros = New Workbooks()
        End Sub

        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return mLibros
            End Get
        End Property

        ''' <summary>The last workbook added, or Nothing when none is open.</summary>
        Public ReadOnly Property ActiveWorkbook As Workbook
            Get
                Return mLibros.Activo
            End Get
        End Property

        Public Property Visible As Boolean

        Public ReadOnly Property Version As String
            Get
                Return "11.0"
            End Get
        End Property

        ''' <summary>Closes every workbook without saving and hides the application.</summary>
        Public Sub Quit()
            mLibros.CerrarTodos()
            Visible = False
        End Sub
    End Class

    Public Class Workbooks
        Private ReadOnly mLista As New List(Of Workbook)

        Friend Sub New()
        End Sub

        Friend ReadOnly Property Activo As Workbook
            Get
                If mLista.Count = 0 Then Return Nothing
                Return mLista(mLista.Count - 1)
            End Get
        End Property

        ''' <summary>A new workbook with three empty sheets, as Excel 2003 makes it.</summary>
        Public Function Add() As Workbook
            Dim libro As New Workbook(Me)
            For k As Integer = 1 To 3
                libro.Sheets.Add(After:=If(k = 1, Nothing, libro.Sheets(k - 1)))
            Next
            libro.Sheets(1).Activate()
            mLista.Add(libro)
            Return libro
        End Function

        ''' <summary>The stand-in reads no workbook files (.xls, .xlsx): it always raises.</summary>
        Public Function Open(ByVal Filename As String) As Workbook
            Throw ErrorExcel("cannot open workbook files ('" & Filename & "').")
        End Function

        Friend Sub Quitar(ByVal libro As _Workbook)
            mLista.Remove(CType(libro, Workbook))
        End Sub

        Friend Sub CerrarTodos()
            mLista.Clear()
        End Sub
    End Class

    Public MustInherit Class _Workbook
        Private ReadOnly mLibros As Workbooks
        Private ReadOnly mHojas As Sheets

        Friend Sub New(ByVal libros As Workbooks)
            mLibros = libros
            mHojas = New Sheets()
        End Sub

        Public ReadOnly Property Sheets As Sheets
            Get
                Return mHojas
            End Get
        End Property

        ''' <summary>Closes the workbook. Saving is not possible: SaveChanges True raises.</summary>
        Public Sub Close(Optional ByVal SaveChanges As Object = Nothing)
            If TypeOf SaveChanges Is Boolean AndAlso CBool(SaveChanges) Then
                Throw ErrorExcel("cannot save workbook files.")
            End If
            mLibros.Quitar(Me)
        End Sub
    End Class

    Public NotInheritable Class Workbook
        Inherits _Workbook

        Friend Sub New(ByVal libros As Workbooks)
            MyBase.New(libros)
        End Sub
    End Class

    ''' <summary>The sheets of a workbook, numbered from 1.</summary>
    Public Class Sheets
        Private ReadOnly mLista As New List(Of Worksheet)
        Private mNumero As Integer

        Friend Sub New()
        End Sub

        Friend Property Activa As Worksheet

        Public ReadOnly Property Count As Integer
            Get
                Return mLista.Count
            End Get
        End Property

        ''' <summary>A sheet by position (1 to Count) or by name.</summary>
        Default Public ReadOnly Property Item(ByVal Index As Object) As Worksheet
            Get
                If TypeOf Index Is String Then
                    For Each hoja As Worksheet In mLista
                        If String.Equals(hoja.Name, CStr(Index), StringComparison.OrdinalIgnoreCase) Then Return hoja
                    Next
                Else
                    Dim n As Integer = Convert.ToInt32(Index, CultureInfo.InvariantCulture)
                    If n >= 1 AndAlso n <= mLista.Count Then Return mLista(n - 1)
                End If
                Throw ErrorExcel("there is no sheet " & Convert.ToString(Index, CultureInfo.InvariantCulture) & ".")
            End Get
        End Property

        ''' <summary>
        ''' Adds an empty sheet named SheetN after After or before Before; with neither, before the
        ''' active sheet, as Excel does. The new sheet becomes the active one.
        ''' </summary>
        Public Function Add(Optional ByVal Before As Object = Nothing, Optional ByVal After As Object = Nothing) As Worksheet
            Dim sNombre As String
            Do
                mNumero += 1
                sNombre = "Sheet" & mNumero.ToString(CultureInfo.InvariantCulture)
            Loop While Existe(sNombre, Nothing)
            Dim hoja As New Worksheet(Me, sNombre)

            Dim nSitio As Integer = mLista.Count
            Dim antes As Worksheet = TryCast(Before, Worksheet)
            Dim despues As Worksheet = TryCast(After, Worksheet)
            If despues IsNot Nothing Then
                nSitio = mLista.IndexOf(despues) + 1
            ElseIf antes IsNot Nothing Then
                nSitio = mLista.IndexOf(antes)
            ElseIf Activa IsNot Nothing Then
                nSitio = mLista.IndexOf(Activa)
            End If
            If nSitio < 0 Then Throw ErrorExcel("the sheet given for Before/After is not in this workbook.")
            mLista.Insert(nSitio, hoja)
            Activa = hoja
            Return hoja
        End Function

        Friend Function Existe(ByVal sNombre As String, ByVal salvo As _Worksheet) As Boolean
            For Each hoja As Worksheet In mLista
                If hoja IsNot salvo AndAlso String.Equals(hoja.Name, sNombre, StringComparison.OrdinalIgnoreCase) Then Return True
            Next
            Return False
        End Function
    End Class

    ''' <summary>
    ''' A sheet: its cells hold values or formulas (kept as text, not calculated). A cell that
    ''' holds nothing reads back as Nothing.
    ''' </summary>
    Public MustInherit Class _Worksheet
        Friend Const FilasMax As Integer = 65536
        Friend Const ColumnasMax As Integer = 256

        Private ReadOnly mHojas As Sheets
        Private mNombre As String
        Private mValores As New Dictionary(Of Long, Object)
        Private mFormulas As New Dictionary(Of Long, String)

        Friend Sub New(ByVal hojas As Sheets, ByVal sNombre As String)
            mHojas = hojas
            mNombre = sNombre
        End Sub

        ''' <summary>
        ''' Excel's rules: 1 to 31 characters, none of : \ / ? * [ ], and no other sheet of the
        ''' workbook with the same name (case ignored). A name that breaks them raises.
        ''' </summary>
        Public Property Name As String
            Get
                Return mNombre
            End Get
            Set(ByVal value As String)
                If String.IsNullOrEmpty(value) OrElse value.Length > 31 OrElse value.IndexOfAny(":\/?*[]".ToCharArray()) >= 0 Then
                    Throw ErrorExcel("'" & value & "' is not a valid sheet name.")
                End If
                If mHojas.Existe(value, Me) Then Throw ErrorExcel("a sheet named '" & value & "' already exists.")
                mNombre = value
            End Set
        End Property

        Public Sub Activate()
            mHojas.Activa = CType(Me, Worksheet)
        End Sub

        ''' <summary>All the cells of the sheet; Cells(row, column) gives one of them.</summary>
        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, 1, 1, FilasMax, ColumnasMax)
            End Get
        End Property

        ''' <summary>
        ''' Range(cell) or Range(cell1, cell2): each cell is a Range or an A1 reference ("B3",
        ''' "A1:C9"). Two cells give the rectangle that holds both.
        ''' </summary>
        Public ReadOnly Property Range(ByVal Cell1 As Object, Optional ByVal Cell2 As Object = Nothing) As Range
            Get
                Dim r1 As Range = AreaDe(Cell1)
                If Cell2 Is Nothing OrElse TypeOf Cell2 Is System.Reflection.Missing Then Return r1
                Dim r2 As Range = AreaDe(Cell2)
                Return New Range(Me, Math.Min(r1.F1, r2.F1), Math.Min(r1.C1, r2.C1), Math.Max(r1.F2, r2.F2), Math.Max(r1.C2, r2.C2))
            End Get
        End Property

        Private Function AreaDe(ByVal celda As Object) As Range
            Dim rango As Range = TryCast(celda, Range)
            If rango IsNot Nothing Then
                If rango.Hoja IsNot Me Then Throw ErrorExcel("the cells belong to another sheet.")
                Return rango
            End If
            Dim sRef As String = TryCast(celda, String)
            If sRef Is Nothing Then Throw ErrorExcel("a range needs a Range or an A1 reference.")
            Dim partes() As String = sRef.Replace("$", "").Split(":"c)
            Dim f1, c1, f2, c2 As Integer
            LeerA1(partes(0), f1, c1)
            If partes.Length = 1 Then Return New Range(Me, f1, c1, f1, c1)
            If partes.Length <> 2 Then Throw ErrorExcel("'" & sRef & "' is not an A1 reference.")
            LeerA1(partes(1), f2, c2)
            Return New Range(Me, Math.Min(f1, f2), Math.Min(c1, c2), Math.Max(f1, f2), Math.Max(c1, c2))
        End Function

        Private Shared Sub LeerA1(ByVal sRef As String, ByRef fila As Integer, ByRef columna As Integer)
            Dim s As String = sRef.Trim().ToUpperInvariant()
            Dim k As Integer = 0
            columna = 0
            Do While k < s.Length AndAlso s(k) >= "A"c AndAlso s(k) <= "Z"c
                columna = columna * 26 + (AscW(s(k)) - AscW("A"c) + 1)
                k += 1
            Loop
            If k = 0 OrElse k = s.Length OrElse Not Integer.TryParse(s.Substring(k), NumberStyles.None, CultureInfo.InvariantCulture, fila) Then
                Throw ErrorExcel("'" & sRef & "' is not an A1 reference.")
            End If
        End Sub

        Private Shared Function Clave(ByVal fila As Integer, ByVal columna As Integer) As Long
            Return CLng(fila) * 1024L + columna
        End Function

        Friend Function Ocupada(ByVal fila As Integer, ByVal columna As Integer) As Boolean
            Dim k As Long = Clave(fila, columna)
            Return mValores.ContainsKey(k) OrElse mFormulas.ContainsKey(k)
        End Function

        ''' <summary>The stored value, or the formula text of a formula cell.</summary>
        Friend Function Leer(ByVal fila As Integer, ByVal columna As Integer) As Object
            Dim k As Long = Clave(fila, columna)
            Dim sFormula As String = Nothing
            If mFormulas.TryGetValue(k, sFormula) Then Return sFormula
            Dim valor As Object = Nothing
            mValores.TryGetValue(k, valor)
            Return valor
        End Function

        Friend Function LeerFormula(ByVal fila As Integer, ByVal columna As Integer) As String
            Dim sFormula As String = Nothing
            If mFormulas.TryGetValue(Clave(fila, columna), sFormula) Then Return sFormula
            Dim valor As Object = Leer(fila, columna)
            If valor Is Nothing Then Return ""
            If TypeOf valor Is Double Then Return CDbl(valor).ToString("R", CultureInfo.InvariantCulture)
            Return Convert.ToString(valor, CultureInfo.CurrentCulture)
        End Function

        ''' <summary>
        ''' Stores a value as Excel does: Nothing, DBNull and "" leave the cell empty; any number
        ''' becomes a Double; text that reads as a number becomes that number, unless it starts with
        ''' an apostrophe, which is dropped and keeps it as text; dates and booleans stay as they
        ''' are.
        ''' </summary>
        Friend Sub Escribir(ByVal fila As Integer, ByVal columna As Integer, ByVal valor As Object)
            Dim k As Long = Clave(fila, columna)
            mFormulas.Remove(k)
            Dim guardado As Object = valor
            If TypeOf valor Is Char Then guardado = valor.ToString()
            If TypeOf guardado Is String Then
                Dim s As String = CStr(guardado)
                Dim d As Double
                If s.StartsWith("'", StringComparison.Ordinal) Then
                    guardado = s.Substring(1)
                ElseIf Double.TryParse(s, NumberStyles.Float, CultureInfo.CurrentCulture, d) AndAlso
                       Not Double.IsNaN(d) AndAlso Not Double.IsInfinity(d) Then
                    guardado = d
                End If
            ElseIf TypeOf guardado Is Byte OrElse TypeOf guardado Is SByte OrElse TypeOf guardado Is Short OrElse
                   TypeOf guardado Is UShort OrElse TypeOf guardado Is Integer OrElse TypeOf guardado Is UInteger OrElse
                   TypeOf guardado Is Long OrElse TypeOf guardado Is ULong OrElse TypeOf guardado Is Single OrElse
                   TypeOf guardado Is Double OrElse TypeOf guardado Is Decimal Then
                guardado = Convert.ToDouble(guardado, CultureInfo.InvariantCulture)
            ElseIf guardado IsNot Nothing AndAlso Not TypeOf guardado Is Boolean AndAlso
                   Not TypeOf guardado Is Date AndAlso Not TypeOf guardado Is DBNull Then
                guardado = guardado.ToString()
            End If
            If guardado Is Nothing OrElse TypeOf guardado Is DBNull OrElse (TypeOf guardado Is String AndAlso CStr(guardado).Length = 0) Then
                mValores.Remove(k)
            Else
                mValores(k) = guardado
            End If
        End Sub

        Friend Sub EscribirFormula(ByVal fila As Integer, ByVal columna As Integer, ByVal sFormula As String)
            Dim k As Long = Clave(fila, columna)
            mValores.Remove(k)
            mFormulas(k) = sFormula
        End Sub

        ''' <summary>
        ''' Deletes the cells of the rectangle. Whole columns shift the cells on their right to
        ''' the left; any other rectangle shifts the cells below it up, within its columns.
        ''' </summary>
        Friend Sub Borrar(ByVal f1 As Integer, ByVal c1 As Integer, ByVal f2 As Integer, ByVal c2 As Integer)
            Dim bColumnas As Boolean = (f1 = 1 AndAlso f2 = FilasMax)
            mValores = Desplazar(mValores, f1, c1, f2, c2, bColumnas)
            mFormulas = Desplazar(mFormulas, f1, c1, f2, c2, bColumnas)
        End Sub

        Private Shared Function Desplazar(Of T)(ByVal celdas As Dictionary(Of Long, T), ByVal f1 As Integer, ByVal c1 As Integer,
                                               ByVal f2 As Integer, ByVal c2 As Integer, ByVal bColumnas As Boolean) As Dictionary(Of Long, T)
            Dim nuevas As New Dictionary(Of Long, T)
            For Each par As KeyValuePair(Of Long, T) In celdas
                Dim fila As Integer = CInt(par.Key \ 1024L)
                Dim columna As Integer = CInt(par.Key Mod 1024L)
                Dim bDentroF As Boolean = fila >= f1 AndAlso fila <= f2
                Dim bDentroC As Boolean = columna >= c1 AndAlso columna <= c2
                If bDentroF AndAlso bDentroC Then Continue For
                If bColumnas AndAlso columna > c2 Then
                    columna -= c2 - c1 + 1
                ElseIf Not bColumnas AndAlso bDentroC AndAlso fila > f2 Then
                    fila -= f2 - f1 + 1
                End If
                nuevas(Clave(fila, columna)) = par.Value
            Next
            Return nuevas
        End Function
    End Class

    Public NotInheritable Class Worksheet
        Inherits _Worksheet

        Friend Sub New(ByVal hojas As Sheets, ByVal sNombre As String)
            MyBase.New(hojas, sNombre)
        End Sub
    End Class

    ''' <summary>
    ''' A rectangle of cells of one sheet. Value2 of one cell is its value (a date as its serial
    ''' number); of several cells, a 2-D array numbered from 1, row first. Writing an array fills
    ''' the cells from its first element; writing one value fills every cell.
    ''' </summary>
    Public Class Range
        Friend ReadOnly Hoja As _Worksheet
        Friend ReadOnly F1, C1, F2, C2 As Integer
        Private mFont As Font
        Private mInterior As Interior

        Friend Sub New(ByVal eseHoja As _Worksheet, ByVal f1 As Integer, ByVal c1 As Integer, ByVal f2 As Integer, ByVal c2 As Integer)
            If f1 < 1 OrElse c1 < 1 OrElse f2 > _Worksheet.FilasMax OrElse c2 > _Worksheet.ColumnasMax OrElse f1 > f2 OrElse c1 > c2 Then
                Throw ErrorExcel("the cells lie outside the sheet.")
            End If
            Hoja = eseHoja
            Me.F1 = f1 : Me.C1 = c1 : Me.F2 = f2 : Me.C2 = c2
        End Sub

        ''' <summary>The cell at RowIndex, ColumnIndex counted from the range's first cell.</summary>
        Default Public ReadOnly Property Item(ByVal RowIndex As Object, Optional ByVal ColumnIndex As Object = Nothing) As Range
            Get
                Dim fila As Integer = F1 + Convert.ToInt32(RowIndex, CultureInfo.InvariantCulture) - 1
                Dim columna As Integer = C1
                If ColumnIndex IsNot Nothing AndAlso Not TypeOf ColumnIndex Is System.Reflection.Missing Then
                    columna += Convert.ToInt32(ColumnIndex, CultureInfo.InvariantCulture) - 1
                End If
                Return New Range(Hoja, fila, columna, fila, columna)
            End Get
        End Property

        Public ReadOnly Property Row As Integer
            Get
                Return F1
            End Get
        End Property

        Public ReadOnly Property EntireRow As Range
            Get
                Return New Range(Hoja, F1, 1, F2, _Worksheet.ColumnasMax)
            End Get
        End Property

        Public ReadOnly Property EntireColumn As Range
            Get
                Return New Range(Hoja, 1, C1, _Worksheet.FilasMax, C2)
            End Get
        End Property

        ''' <summary>
        ''' Ctrl+arrow from the first cell: inside a filled block, its last filled cell; otherwise
        ''' the next filled cell, or the sheet's edge when there is none.
        ''' </summary>
        Public ReadOnly Property [End](ByVal Direction As XlDirection) As Range
            Get
                Dim dF As Integer
                Select Case Direction
                    Case XlDirection.xlUp : dF = -1
                    Case Else : Throw ErrorExcel("unknown direction.")
                End Select
                Dim fila As Integer = F1
                If fila + dF >= 1 AndAlso Hoja.Ocupada(fila, C1) AndAlso Hoja.Ocupada(fila + dF, C1) Then
                    Do While fila + dF >= 1 AndAlso Hoja.Ocupada(fila + dF, C1)
                        fila += dF
                    Loop
                ElseIf fila + dF >= 1 Then
                    fila += dF
                    Do While fila + dF >= 1 AndAlso Not Hoja.Ocupada(fila, C1)
                        fila += dF
                    Loop
                End If
                Return New Range(Hoja, fila, C1, fila, C1)
            End Get
        End Property

        Public Property Value2 As Object
            Get
                Return Bloque(Function(f, c)
                                  Dim valor As Object = Hoja.Leer(f, c)
                                  If TypeOf valor Is Date Then Return CDate(valor).ToOADate()
                                  Return valor
                              End Function)
            End Get
            Set(ByVal value As Object)
                Rellenar(value, False)
            End Set
        End Property

        ''' <summary>Formula text of each cell ("" when empty, the value as text otherwise).</summary>
        Public Property FormulaR1C1 As Object
            Get
                Return Bloque(Function(f, c) Hoja.LeerFormula(f, c))
            End Get
            Set(ByVal value As Object)
                Rellenar(value, True)
            End Set
        End Property

        Private Function Bloque(ByVal leer As Func(Of Integer, Integer, Object)) As Object
            If F1 = F2 AndAlso C1 = C2 Then Return leer(F1, C1)
            Dim matriz As Array = Array.CreateInstance(GetType(Object), New Integer() {F2 - F1 + 1, C2 - C1 + 1}, New Integer() {1, 1})
            For f As Integer = F1 To F2
                For c As Integer = C1 To C2
                    matriz.SetValue(leer(f, c), f - F1 + 1, c - C1 + 1)
                Next
            Next
            Return matriz
        End Function

        ''' <summary>
        ''' A 2-D array fills cell (i, j) of the range from element (i, j) counted from its lower
        ''' bounds, and leaves empty the cells it does not reach; a 1-D array fills each row alike;
        ''' anything else fills every cell. With bFormula, text starting with "=" is a formula.
        ''' </summary>
        Private Sub Rellenar(ByVal valor As Object, ByVal bFormula As Boolean)
            Dim matriz As Array = TryCast(valor, Array)
            For f As Integer = F1 To F2
                For c As Integer = C1 To C2
                    Dim esteValor As Object = valor
                    If matriz IsNot Nothing AndAlso matriz.Rank = 2 Then
                        Dim i As Integer = matriz.GetLowerBound(0) + f - F1
                        Dim j As Integer = matriz.GetLowerBound(1) + c - C1
                        esteValor = If(i <= matriz.GetUpperBound(0) AndAlso j <= matriz.GetUpperBound(1), matriz.GetValue(i, j), Nothing)
                    ElseIf matriz IsNot Nothing AndAlso matriz.Rank = 1 Then
                        Dim j As Integer = matriz.GetLowerBound(0) + c - C1
                        esteValor = If(j <= matriz.GetUpperBound(0), matriz.GetValue(j), Nothing)
                    End If
                    Dim sTexto As String = TryCast(esteValor, String)
                    If bFormula AndAlso sTexto IsNot Nothing AndAlso sTexto.StartsWith("=", StringComparison.Ordinal) Then
                        Hoja.EscribirFormula(f, c, sTexto)
                    Else
                        Hoja.Escribir(f, c, esteValor)
                    End If
                Next
            Next
        End Sub

        ''' <summary>Deletes the cells and shifts their neighbours in (see _Worksheet.Borrar).</summary>
        Public Sub Delete()
            Hoja.Borrar(F1, C1, F2, C2)
        End Sub

        ''' <summary>Merging keeps only the first cell's content, as Excel does.</summary>
        Public Sub Merge()
            For f As Integer = F1 To F2
                For c As Integer = C1 To C2
                    If f <> F1 OrElse c <> C1 Then Hoja.Escribir(f, c, Nothing)
                Next
            Next
        End Sub

        Public Function BorderAround(Optional ByVal LineStyle As Object = Nothing,
                                     Optional ByVal Weight As XlBorderWeight = XlBorderWeight.xlThin,
                                     Optional ByVal ColorIndex As XlColorIndex = XlColorIndex.xlColorIndexAutomatic,
                                     Optional ByVal Color As Object = Nothing) As Object
            Return Nothing
        End Function

        Public Property RowHeight As Object
        Public Property ColumnWidth As Object
        Public Property HorizontalAlignment As Object
        Public Property VerticalAlignment As Object
        Public Property NumberFormat As Object

        Public ReadOnly Property Font As Font
            Get
                If mFont Is Nothing Then mFont = New Font()
                Return mFont
            End Get
        End Property

        Public ReadOnly Property Interior As Interior
            Get
                If mInterior Is Nothing Then mInterior = New Interior()
                Return mInterior
            End Get
        End Property

        Public ReadOnly Property Characters(Optional ByVal Start As Object = Nothing, Optional ByVal Length As Object = Nothing) As Characters
            Get
                Return New Characters()
            End Get
        End Property
    End Class

    Public Class Font
        Public Property Bold As Object
        Public Property Italic As Object
        Public Property Size As Object
    End Class

    Public Class Interior
        Public Property Color As Object
        Public Property Pattern As Object
        Public Property PatternColor As Object
    End Class

    Public Class Characters
        Private ReadOnly mFont As New Font()

        Public ReadOnly Property Font As Font
            Get
                Return mFont
            End Get
        End Property
    End Class

End Namespace
