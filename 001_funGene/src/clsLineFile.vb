' Reads and writes text files whose records sit between an opening and a closing key, with a
' separator character standing for line breaks inside a record. AbrirArchivo loads every record
' into a list that enumera and item expose, and CreaArchivo opens a new file that
' EscribeParentesis or EscribeLinea append to. A mode byte set by these openers decides whether
' read or write members act or only show an error box. CierraArchivo closes the file number both
' paths share.
Option Strict Off
Option Explicit On



Public Class clsLineFile

   Private aLineas As ArrayList   'Colección con las lineas que haya leido con AbrirFichero o que vá a escribir en CrearFichero
   ''' <summary>
   ''' Holds one of the LF_ constants; CierraArchivo does not reset it, so after closing a read file
   ''' enumera returns Nothing.
   ''' </summary>
   Private bLecturaEscritura As Byte
   Private numArchivo As Integer
   Private _Nombre As String
   ''' <summary>
   ''' Counts records, not physical lines, since a written record spans several lines.
   ''' </summary>
   Private _numeroLineas As Integer

   Private sLlaveIni As String
   Private sLlaveFin As String
   Private sFinLinea As String

   Private Const LF_NOCARGADO As Byte = 0
   Private Const LF_LECTURA As Byte = 1
   Private Const LF_ESCRITURA As Byte = 2


   ''' <summary>
   ''' Returns True only when the file opened and every record loaded; any error jumps to salida
   ''' with the result still False, and a failed load closes the file again.
   ''' </summary>
   Public Function AbrirArchivo(ByVal sArchivo As String) As Boolean
      On Error GoTo salida

      AbrirArchivo = False

      aLineas = New ArrayList

      numArchivo = FreeFile()
      FileOpen(numArchivo, sArchivo, OpenMode.Input, OpenAccess.Default, OpenShare.Default, 10000)
      bLecturaEscritura = LF_LECTURA
      Me.Nombre = sArchivo
      If CargaLineas() Then
         Me.numeroLineas = aLineas.Count
         AbrirArchivo = True
      Else
         CierraArchivo()
      End If

salida:
   End Function
   Private Function CargaLineas() As Boolean
      On Error GoTo salida

      Dim sCadena As String

      CargaLineas = False
      Do While Not EOF(numArchivo)
         sCadena = LeeEntreParentesis()
         ' Empty results, from lines without the opening key or from blank records, are dropped,
         ' so item indexes only real records.
         If sCadena <> "" Then aLineas.Add(sCadena)
      Loop
      CargaLineas = True

salida:
   End Function
   Public Sub CierraArchivo()
      Dim dato(0) As Integer
      dato(0) = numArchivo
      FileClose(dato)
      aLineas = Nothing
   End Sub
   ''' <summary>
   ''' Returns Err.Number, which is 0 on success; opening for Output replaces any existing file.
   ''' </summary>
   Public Function CreaArchivo(ByVal sArchivo As String) As Integer
      On Error GoTo salida

      numArchivo = FreeFile()
      FileOpen(numArchivo, sArchivo, OpenMode.Output, OpenAccess.Default, OpenShare.Default, 10000)
      bLecturaEscritura = LF_ESCRITURA
      Me.Nombre = sArchivo
      Me.numeroLineas = 0

salida:
      CreaArchivo = Err.Number
   End Function
   ''' <summary>
   ''' Writes the text as one raw line without keys, and the reader ignores lines that hold no
   ''' opening key.
   ''' </summary>
   Public Sub EscribeLinea(ByVal aLine As String)
      Select Case bLecturaEscritura
         Case LF_LECTURA
            MsgBox("El archivo está abierto como de solo lectura.", MsgBoxStyle.Critical)
         Case LF_NOCARGADO
            MsgBox("Hay que usar la función CreaArchivo antes de escribir.", MsgBoxStyle.Critical)
         Case Else
            PrintLine(numArchivo, aLine)
            Me.numeroLineas = Me.numeroLineas + 1
      End Select
   End Sub
   ''' <summary>
   ''' Writes one record as the opening key plus the text, split onto a new line at each separator,
   ''' then a line with only the closing key. With the default keys, "a|b" becomes the lines "{a",
   ''' "b" and "}", which LeeEntreParentesis joins back into "a|b".
   ''' </summary>
   Public Sub EscribeParentesis(ByVal sCadena As String)
      Dim l As Integer
      Dim nDesde As Integer
      If Trim(sCadena) = "" Then Exit Sub
      Select Case bLecturaEscritura
         Case LF_LECTURA
            MsgBox("El archivo está abierto como de solo lectura.", MsgBoxStyle.Critical)
         Case LF_NOCARGADO
            MsgBox("Hay que usar la función CreaArchivo antes de escribir.", MsgBoxStyle.Critical)
         Case Else
            sCadena = sLlaveIni & sCadena
            nDesde = 1
            Do                                 'Buscamos si hay algun "retorno de linea" en la cadena
               l = InStr(nDesde, sCadena, sFinLinea)
               If l = 0 Then Exit Do
               PrintLine(numArchivo, Mid(sCadena, nDesde, l - nDesde))
               ' Moves one character past the separator, so the separator is taken as one
               ' character long.
               nDesde = l + 1
            Loop
            If nDesde <= Len(sCadena) Then PrintLine(numArchivo, Mid(sCadena, nDesde))

            PrintLine(numArchivo, sLlaveFin)
            Me.numeroLineas = Me.numeroLineas + 1
      End Select

   End Sub
   ''' <summary>
   ''' Reads one line and, if it holds the opening key, returns the trimmed record it starts,
   ''' otherwise an empty string. A one-line record such as "{abc}" loses its first and last
   ''' character, giving "abc".
   ''' </summary>
   Private Function LeeEntreParentesis() As String
      Dim cad As String

      LeeEntreParentesis = ""
      cad = LineInput(numArchivo)

      If InStr(cad, sLlaveIni, CompareMethod.Binary) <> 0 Then
         Dim sCadena As String
         sCadena = Mid(cad, 2)
         If InStr(cad, sLlaveFin, CompareMethod.Binary) = 0 Then           'Ha entrado en un dato que salta mas de una linea
            Do While Not EOF(numArchivo)
               cad = LineInput(numArchivo)
               ' Only a line that is exactly one character and holds the closing key ends the
               ' record; other lines are joined with the separator, as is end of file.
               If (InStr(cad, sLlaveFin, CompareMethod.Binary) > 0) And Len(cad) = 1 Then Exit Do
               sCadena = sCadena & sFinLinea & cad
            Loop
         Else
            sCadena = Left(sCadena, Len(sCadena) - 1)
         End If
         sCadena = Trim(sCadena)
         LeeEntreParentesis = sCadena
      End If
   End Function

   Public ReadOnly Property enumera() As ArrayList
      Get
         enumera = Nothing
         Select Case bLecturaEscritura
            Case LF_ESCRITURA
               MsgBox("El archivo está abierto como de solo escritura.", MsgBoxStyle.Critical)
            Case LF_NOCARGADO
               MsgBox("Hay que usar la función AbrirArchivo antes de leer.", MsgBoxStyle.Critical)
            Case LF_LECTURA
               enumera = aLineas
         End Select
      End Get
   End Property

   ''' <summary>
   ''' Returns the record at a zero-based index of the loaded list; an index outside it makes
   ''' ArrayList throw.
   ''' </summary>
   Default Public ReadOnly Property item(ByVal nnn As Integer) As String
      Get
         item = ""
         Select Case bLecturaEscritura
            Case LF_ESCRITURA
               MsgBox("El archivo está abierto como de solo escritura.", MsgBoxStyle.Critical)
            Case LF_NOCARGADO
               MsgBox("Hay que usar la función AbrirArchivo antes de leer.", MsgBoxStyle.Critical)
            Case LF_LECTURA
               item = aLineas.Item(nnn)
         End Select
      End Get
   End Property

   Public Property Nombre() As String
      Get
         Nombre = _Nombre
      End Get
      Set(ByVal Value As String)
         _Nombre = Value
      End Set
   End Property

   Public Property numeroLineas() As Integer
      Get
         numeroLineas = _numeroLineas
      End Get
      Set(ByVal Value As Integer)
         _numeroLineas = Value
      End Set
   End Property

   Public Sub New()
      MyBase.New()
      sLlaveIni = "{"
      sLlaveFin = "}"
      sFinLinea = "|"
      bLecturaEscritura = LF_NOCARGADO
      sLlaveIni = "{"
      sLlaveFin = "}"
      sFinLinea = "|"
   End Sub
   Public Sub New(ByVal sIni As String, ByVal sFin As String, ByVal sLin As String)
      MyBase.New()
      sLlaveIni = "{"
      sLlaveFin = "}"
      sFinLinea = "|"
      bLecturaEscritura = LF_NOCARGADO
      sLlaveIni = sIni
      sLlaveFin = sFin
      sFinLinea = sLin

   End Sub

End Class
