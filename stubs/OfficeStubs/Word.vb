' Stand-in for Microsoft Word, not the real program. This machine has no Word and no COM, so a
' document here is plain text in memory: what the code types goes into it, Find searches it, and
' Save/SaveAs write it to a text file. A table is read as text whose cells end in a tab and whose
' rows end in a line break. A template is read only when it is a plain-text file; a binary one
' (.dot, .dotx) cannot be read, and the document then starts empty. Pictures have no text, and
' layout calls (cell height, alignment) accept their values and change nothing.
' Only the types and members that the suite uses are here.

Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text

Namespace Microsoft.Office.Interop.Word

    Public Enum WdUnits
        wdCell = 12
    End Enum

    Public Enum WdMovementType
        wdMove = 0
    End Enum

    Public Enum WdPasteDataType
        wdPasteBitmap = 4
    End Enum

    Public Enum WdOLEPlacement
        wdInLine = 0
    End Enum

    Public Enum WdGoToItem
        wdGoToHeading = 11
    End Enum

    Public Enum WdGoToDirection
        wdGoToFirst = 1
    End Enum

    Public Enum WdFindWrap
        wdFindContinue = 1
    End Enum

    Public Enum WdCellVerticalAlignment
        wdCellAlignVerticalCenter = 1
    End Enum

    Friend Module AyudasWord
        ''' <summary>True for an optional argument left out (Nothing or Missing.Value).</summary>
        Friend Function Omitido(ByVal valor As Object) As Boolean
            Return valor Is Nothing OrElse TypeOf valor Is System.Reflection.Missing
        End Function

        Friend Function EsFinDeCelda(ByVal c As Char) As Boolean
            Return c = ControlChars.Tab OrElse c = ControlChars.Cr OrElse c = ControlChars.Lf
        End Function

        Friend Function EsFinDeFila(ByVal c As Char) As Boolean
            Return c = ControlChars.Cr OrElse c = ControlChars.Lf
        End Function
    End Module

    <ProgId("Word.Application")>
    Public Class Application
        Private ReadOnly mDocumentos As Documents

        Public Sub New()
            mDocumentos = New Documents(Me)
        End Sub

        Friend Property Activo As Document

        Public ReadOnly Property Documents As Documents
            Get
                Return mDocumentos
            End Get
        End Property

        Private mVisible As Boolean

        ''' <summary>
        ''' Word shows its documents; the stand-in has no window, so making it visible saves the
        ''' active document (see Document.Save) for the user to open.
        ''' </summary>
        Public Property Visible As Boolean
            Get
                Return mVisible
            End Get
            Set(ByVal value As Boolean)
                mVisible = value
                If value AndAlso Activo IsNot Nothing Then Activo.Save()
            End Set
        End Property

        ''' <summary>The selection of the active document; with no document open, an error.</summary>
        Public ReadOnly Property Selection As Selection
            Get
                If Activo Is Nothing Then
                    Throw New COMException("Word (stand-in): no document is open.", &H800A11FD)
                End If
                Return Activo.Seleccion
            End Get
        End Property
    End Class

    Public Class Documents
        Private ReadOnly mApli As Application

        Friend Sub New(ByVal apli As Application)
            mApli = apli
        End Sub

        ''' <summary>
        ''' A new document holding the text of Template (see the file's head), which becomes the
        ''' active document. A Template that does not exist raises, as in Word.
        ''' </summary>
        Public Function Add(Optional ByVal Template As Object = Nothing, Optional ByVal NewTemplate As Object = Nothing,
                            Optional ByVal DocumentType As Object = Nothing, Optional ByVal Visible As Object = Nothing) As Document
            Dim sTexto As String = ""
            If Not Omitido(Template) Then
                Dim sRuta As String = CStr(Template)
                If Not File.Exists(sRuta) Then
                    Throw New COMException("Word (stand-in): this file could not be found (" & sRuta & ").", &H800A1436)
                End If
                Dim bytes() As Byte = File.ReadAllBytes(sRuta)
                If Array.IndexOf(bytes, CByte(0)) < 0 Then sTexto = File.ReadAllText(sRuta)
            End If
            Dim documento As New Document(mApli, sTexto)
            mApli.Activo = documento
            Return documento
        End Function
    End Class

    Public Class Document
        Private Shared sNumero As Integer
        Private ReadOnly mApli As Application
        Private ReadOnly mNombre As String
        Private mRuta As String

        Friend ReadOnly Texto As StringBuilder
        Friend ReadOnly Seleccion As Selection

        ''' <summary>An empty document, not open in any application.</summary>
        Public Sub New()
            Me.New(Nothing, "")
        End Sub

        Friend Sub New(ByVal apli As Application, ByVal sTexto As String)
            sNumero += 1
            mNombre = "Document" & sNumero.ToString(System.Globalization.CultureInfo.InvariantCulture)
            mApli = apli
            Texto = New StringBuilder(sTexto)
            Seleccion = New Selection(Me)
        End Sub

        Public Sub Activate()
            If mApli IsNot Nothing Then mApli.Activo = Me
        End Sub

        ''' <summary>
        ''' Saves to the file of the last SaveAs; a document never saved goes to the user's
        ''' documents folder as DocumentN.txt, with no dialog.
        ''' </summary>
        Public Sub Save()
            If mRuta Is Nothing Then
                Dim sCarpeta As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
                If String.IsNullOrEmpty(sCarpeta) Then sCarpeta = Environment.CurrentDirectory
                SaveAs(Path.Combine(sCarpeta, mNombre & ".txt"))
            Else
                SaveAs(mRuta)
            End If
        End Sub

        ''' <summary>Writes the document's text, one line per paragraph, as UTF-8 plain text.</summary>
        Public Sub SaveAs(Optional ByVal FileName As Object = Nothing)
            If Omitido(FileName) Then
                Save()
                Return
            End If
            Dim sTexto As String = Texto.ToString().Replace(ControlChars.CrLf, ControlChars.Cr).Replace(ControlChars.Lf, ControlChars.Cr)
            File.WriteAllText(CStr(FileName), sTexto.Replace(ControlChars.Cr, Environment.NewLine), New UTF8Encoding(False))
            mRuta = CStr(FileName)
        End Sub
    End Class

    ''' <summary>The selected stretch of a document's text, from Inicio to Fin (Fin excluded).</summary>
    Public Class Selection
        Private ReadOnly mDoc As Document
        Private ReadOnly mFind As Find
        Private ReadOnly mCells As New Cells()
        Friend Inicio As Integer
        Friend Fin As Integer

        Friend Sub New(ByVal documento As Document)
            mDoc = documento
            mFind = New Find(Me)
        End Sub

        Friend ReadOnly Property Texto As StringBuilder
            Get
                Return mDoc.Texto
            End Get
        End Property

        Public ReadOnly Property Find As Find
            Get
                Return mFind
            End Get
        End Property

        Public ReadOnly Property Cells As Cells
            Get
                Return mCells
            End Get
        End Property

        ''' <summary>Replaces the selection with Text and leaves the cursor after it.</summary>
        Public Sub TypeText(ByVal Text As String)
            Reemplazar(If(Text, ""))
        End Sub

        ''' <summary>Removes the selected text.</summary>
        Public Sub Cut()
            Reemplazar("")
        End Sub

        ''' <summary>
        ''' The pasted picture replaces the selection; a picture has no text, so in the plain-text
        ''' document the selection is just removed.
        ''' </summary>
        Public Sub PasteSpecial(Optional ByVal IconIndex As Object = Nothing, Optional ByVal Link As Object = Nothing,
                                Optional ByVal Placement As Object = Nothing, Optional ByVal DisplayAsIcon As Object = Nothing,
                                Optional ByVal DataType As Object = Nothing, Optional ByVal IconFileName As Object = Nothing,
                                Optional ByVal IconLabel As Object = Nothing)
            Reemplazar("")
        End Sub

        Private Sub Reemplazar(ByVal sTexto As String)
            Texto.Remove(Inicio, Fin - Inicio)
            Texto.Insert(Inicio, sTexto)
            Inicio += sTexto.Length
            Fin = Inicio
        End Sub

        ''' <summary>
        ''' By cells: Count times to the start of the next cell (past the next tab or line break;
        ''' past the end of the text a new cell is added), then selects that cell's text, so typing
        ''' replaces it. Without a unit, by characters. Returns the count moved.
        ''' </summary>
        Public Function MoveRight(Optional ByVal Unit As Object = Nothing, Optional ByVal Count As Object = Nothing,
                                  Optional ByVal Extend As Object = Nothing) As Integer
            Dim n As Integer = If(Omitido(Count), 1, CInt(Count))
            Dim nInicio As Integer = Inicio
            If Not Omitido(Unit) AndAlso CInt(Unit) = WdUnits.wdCell Then
                Dim pos As Integer = Fin
                For k As Integer = 1 To n
                    Do While pos < Texto.Length AndAlso Not EsFinDeCelda(Texto(pos))
                        pos += 1
                    Loop
                    If pos >= Texto.Length Then
                        Texto.Append(ControlChars.Tab)
                        pos = Texto.Length
                    Else
                        If Texto(pos) = ControlChars.Cr AndAlso pos + 1 < Texto.Length AndAlso Texto(pos + 1) = ControlChars.Lf Then pos += 1
                        pos += 1
                    End If
                Next
                Dim nFin As Integer = pos
                Do While nFin < Texto.Length AndAlso Not EsFinDeCelda(Texto(nFin))
                    nFin += 1
                Loop
                Inicio = pos
                Fin = nFin
            Else
                Inicio = Math.Min(Fin + n, Texto.Length)
                Fin = Inicio
            End If
            If Not Omitido(Extend) AndAlso CInt(Extend) <> WdMovementType.wdMove Then Inicio = nInicio
            Return n
        End Function

        ''' <summary>Selects the row (line) holding the start of the selection.</summary>
        Public Sub SelectRow()
            Inicio = InicioDeFila(Inicio)
            Fin = Inicio
            Do While Fin < Texto.Length AndAlso Not EsFinDeFila(Texto(Fin))
                Fin += 1
            Loop
        End Sub

        ''' <summary>
        ''' Inserts NumRows empty rows, with as many cells as the current row, above it, and leaves
        ''' the cursor just before the first of them, so the next move by one cell enters it.
        ''' </summary>
        Public Sub InsertRows(Optional ByVal NumRows As Object = Nothing)
            Dim n As Integer = If(Omitido(NumRows), 1, CInt(NumRows))
            Dim nFila As Integer = InicioDeFila(Inicio)
            Dim nCeldas As Integer = 1
            Dim k As Integer = nFila
            Do While k < Texto.Length AndAlso Not EsFinDeFila(Texto(k))
                If Texto(k) = ControlChars.Tab Then nCeldas += 1
                k += 1
            Loop
            Dim sFila As String = New String(ControlChars.Tab, nCeldas - 1) & ControlChars.Cr
            For i As Integer = 1 To n
                Texto.Insert(nFila, sFila)
            Next
            Inicio = Math.Max(nFila - 1, 0)
            Fin = Inicio
        End Sub

        ''' <summary>
        ''' Plain text has no headings: going to the first one goes to the start of the text.
        ''' </summary>
        Public Sub [GoTo](Optional ByVal What As Object = Nothing, Optional ByVal Which As Object = Nothing)
            If Not Omitido(Which) AndAlso CInt(Which) = WdGoToDirection.wdGoToFirst Then
                Inicio = 0
                Fin = 0
            End If
        End Sub

        Private Function InicioDeFila(ByVal pos As Integer) As Integer
            Dim k As Integer = Math.Min(pos, Texto.Length)
            Do While k > 0 AndAlso Not EsFinDeFila(Texto(k - 1))
                k -= 1
            Loop
            Return k
        End Function
    End Class

    ''' <summary>Searches the document's text and selects what it finds.</summary>
    Public Class Find
        Private ReadOnly mSeleccion As Selection

        Friend Sub New(ByVal seleccion As Selection)
            mSeleccion = seleccion
            Forward = True
        End Sub

        Public Property Forward As Boolean
        Public Property MatchWholeWord As Boolean
        Public Property MatchCase As Boolean
        Public Property Wrap As WdFindWrap

        ''' <summary>Text formatting is not kept, so there is none to clear.</summary>
        Public Sub ClearFormatting()
        End Sub

        ''' <summary>
        ''' Looks for FindText after the selection (before it when Forward is False), and with
        ''' wdFindContinue goes on from the other end. Selects the match and returns True.
        ''' </summary>
        Public Function Execute(Optional ByVal FindText As Object = Nothing) As Boolean
            If Omitido(FindText) Then Return False
            Dim sBuscado As String = CStr(FindText)
            If sBuscado.Length = 0 Then Return False
            Dim sTexto As String = mSeleccion.Texto.ToString()
            Dim modo As StringComparison = If(MatchCase, StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase)
            Dim nPos As Integer = Buscar(sTexto, sBuscado, modo, If(Forward, mSeleccion.Fin, mSeleccion.Inicio - 1))
            If nPos < 0 AndAlso Wrap = WdFindWrap.wdFindContinue Then
                nPos = Buscar(sTexto, sBuscado, modo, If(Forward, 0, sTexto.Length - 1))
            End If
            If nPos < 0 Then Return False
            mSeleccion.Inicio = nPos
            mSeleccion.Fin = nPos + sBuscado.Length
            Return True
        End Function

        Private Function Buscar(ByVal sTexto As String, ByVal sBuscado As String, ByVal modo As StringComparison, ByVal nDesde As Integer) As Integer
            Dim nPos As Integer = nDesde
            Do
                If Forward Then
                    If nPos > sTexto.Length Then Return -1
                    nPos = sTexto.IndexOf(sBuscado, nPos, modo)
                Else
                    If nPos < 0 Then Return -1
                    nPos = sTexto.LastIndexOf(sBuscado, Math.Min(nPos + sBuscado.Length - 1, sTexto.Length - 1), modo)
                End If
                If nPos < 0 OrElse Not MatchWholeWord OrElse PalabraEntera(sTexto, nPos, sBuscado.Length) Then Return nPos
                nPos += If(Forward, 1, -1)
            Loop
        End Function

        Private Shared Function PalabraEntera(ByVal sTexto As String, ByVal nPos As Integer, ByVal nLargo As Integer) As Boolean
            Dim bAntes As Boolean = nPos = 0 OrElse Not Char.IsLetterOrDigit(sTexto(nPos - 1))
            Dim bDespues As Boolean = nPos + nLargo >= sTexto.Length OrElse Not Char.IsLetterOrDigit(sTexto(nPos + nLargo))
            Return bAntes AndAlso bDespues
        End Function
    End Class

    ''' <summary>Layout of the selected table cells: accepted, not applied to plain text.</summary>
    Public Class Cells
        Public Property Height As Single
        Public Property VerticalAlignment As WdCellVerticalAlignment
    End Class

End Namespace
