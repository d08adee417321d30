Imports System.Text
Imports System.IO
Imports System.Windows.Forms

Public Module funGene
#Region "Constantes"

    ''Declaraciones y Funciones para la criptografia
    Public Const ENCRYPT As Short = 1
    Public Const DECRYPT As Short = 2

    ''Declaraciones para el OCR
    Private Const OCR_WAIT As Short = &H7F02S

#End Region
#Region "Forms"

    Private nFiltro As Integer
    Private sCarpetaPorDefec As String
    Private sExteMemo As String


    Public Function dirActual() As String
        Dim aux As String
        aux = CurDir()
        If Right(aux, 1) <> IO.Path.DirectorySeparatorChar Then aux = aux & IO.Path.DirectorySeparatorChar
        dirActual = aux
    End Function


    Public Function buscaArchivo(ByVal bOpen As Boolean, ByVal oArchivo As clsArchivo,
    Optional ByVal sTitulo As String = "", Optional ByVal sFiltro As String = "", Optional ByVal nFiltroInd As Integer = 0, Optional ByVal bMulti As Boolean = False) As ArrayList
        'Busca los archivos que te da el dialogoBusquedaArchivos
        'Comprobación de los parámetros

        Dim aux As String
        If oArchivo.Nombre = "" Then
            aux = ""
        Else
            aux = oArchivo.NombreCompleto
        End If


        buscaArchivo = buscaArchivo(bOpen, sTitulo, oArchivo.PathArchivo(), aux, oArchivo.ExtensionArchivo(),
        sFiltro, nFiltroInd, bMulti)


    End Function


    Public Function buscaArchivo(ByVal bOpen As Boolean, ByVal sTitulo As String, ByVal sDirArchi As String,
    ByVal sNombre As String, ByVal sExte As String, ByVal sFiltro As String, ByVal nFiltroInd As Integer,
    Optional ByVal bMulti As Boolean = False) As ArrayList


        'Devuelve un array de objects que son los archivos elegidos
        'DirActual no cambia con la búsqueda!!
        Dim dialogoAbrir As FileDialog
        Dim result As System.Windows.Forms.DialogResult
        Dim elArch As String

        Dim aLosArchis As New ArrayList

        'Valores por Omisión
        Dim dirGuarda As String = My.Computer.FileSystem.CurrentDirectory


        If bOpen Then
            dialogoAbrir = New OpenFileDialog()
            If sTitulo = "" Then sTitulo = APLI_GENE_ITEM_ABRIR & "..."
            CType(dialogoAbrir, OpenFileDialog).Multiselect = bMulti
        Else
            dialogoAbrir = New SaveFileDialog()
            If sTitulo = "" Then sTitulo = APLI_GENE_ITEM_GUARDARCOMO & "..."
        End If

        dialogoAbrir.Title = sTitulo
        If sDirArchi <> "" Then
            sCarpetaPorDefec = sDirArchi
        End If

        If buscaDir(sCarpetaPorDefec) = "" Then sCarpetaPorDefec = dirGuarda
        dialogoAbrir.InitialDirectory = sCarpetaPorDefec

        sNombre = sNombre.QuitaCaracter(" "c) ''"Quitamos los espacios por si acaso viene con espacios y extension."
        If sNombre <> "" Then dialogoAbrir.FileName = sNombre


        If sExte <> "" Then sExteMemo = sExte
        If sExteMemo <> "" Then dialogoAbrir.DefaultExt = sExteMemo

        If sFiltro <> "" Then
            dialogoAbrir.Filter = sFiltro
            If nFiltroInd > 0 Then nFiltro = nFiltroInd
            If nFiltro > 0 Then dialogoAbrir.FilterIndex = nFiltro
        End If

        result = dialogoAbrir.ShowDialog()
        If result = System.Windows.Forms.DialogResult.Cancel Then
            'Nada
        ElseIf result <> System.Windows.Forms.DialogResult.OK Or dialogoAbrir.FileName = "" Then
            'No se ha cancelado ni ha salido bien
            'Nada
        Else
            'El usuario ha explorado y seleccionado algún archivo:
            '1.- Guarda la carpeta actual para no moverse a otra carpeta la próxima vez.
            '2.- Guarda la extensión 

            If bOpen Then
                For Each elArch In dialogoAbrir.FileNames
                    Call aLosArchis.Add(New clsArchivo(elArch))
                Next

            Else
                Call aLosArchis.Add(New clsArchivo(dialogoAbrir.FileName))

            End If

            'Última carpeta
            sCarpetaPorDefec = dirActual()

        End If   'Retorno del cuadro de dialogo

        'Devuelve el path por defecto, si se cambió
        My.Computer.FileSystem.CurrentDirectory = dirGuarda

        If aLosArchis.Count = 0 Then
            aLosArchis.Add(New clsArchivo) 'Retorna un archivo vacío
        Else
            'Guarda la extensión del archivo
            sExteMemo = CType(aLosArchis(0), clsArchivo).ExtensionArchivo()
            'Y el tipo de archivo elegido
            nFiltro = dialogoAbrir.FilterIndex

        End If

        buscaArchivo = aLosArchis

    End Function

    Public Function buscaArchivoEnDirectorio(ByVal elDir As String, ByVal elArchivo As clsArchivo) As clsArchivo
        'Dio un archivo y un directorio y lo busca dentro del directorio
        Dim losArchs As ObjectModel.ReadOnlyCollection(Of String)
        Dim elOtro As New clsArchivo
        Dim unosArchivos(0) As String
        unosArchivos(0) = elArchivo.NombreArchivoExtension

        losArchs = My.Computer.FileSystem.GetFiles(elDir, FileIO.SearchOption.SearchAllSubDirectories, unosArchivos)

        If losArchs.Count > 0 Then
            elOtro.NombreCompleto = losArchs(0)
        End If

        buscaArchivoEnDirectorio = elOtro

    End Function


    Public Function buscaDir(ByVal sDir As String, Optional ByVal misAtributos As FileAttribute = FileAttribute.Normal) As String
        'Busca un directorio y devuelve el nombre completo

        Dim laDir As IO.DirectoryInfo

        Dim elDir As New clsArchivo
        Dim rep As String = ""
        Try

            laDir = My.Computer.FileSystem.GetDirectoryInfo(sDir)
            If laDir.Attributes > 0 Then
                elDir.NombreCompleto = laDir.FullName
                If misAtributos = FileAttribute.Directory Then
                    rep = elDir.PathArchivo()
                Else
                    rep = elDir.NombreCompleto
                End If
            End If
        Catch ex As Exception
            rep = ""

        End Try
        buscaDir = rep
    End Function

    Public Function dameLaFecha(ByVal eseArchi As String) As Date
        Dim rep As Date
        rep = Nothing
        Try
            Dim fil As System.IO.FileInfo = My.Computer.FileSystem.GetFileInfo(eseArchi)
            If fil.Attributes > 0 Then
                rep = fil.LastWriteTime
            End If
        Catch ex As Exception
            rep = Nothing
        End Try
        dameLaFecha = rep
    End Function

    Public Function EncryptString(ByVal UserKey As String, ByVal Text As String, ByVal Action As Short) As String
        'Action = 1 cifra una cadena
        'Action = 2 descifra una cadena

        Dim Temp, ConvAscii() As Integer
        Dim Keys() As Integer
        Dim i As Integer
        Dim un As Integer = 0
        Dim KeyLen As Integer
        Dim res As String = ""

        'Obtenemos la longitud de la clave
        KeyLen = Len(UserKey)

        'Redimensionamos Keys para la longitud del codigo de Usuario
        ReDim Keys(KeyLen)

        'Metemos cada codigo ASCII de cada letra de la clave a Keys
        For i = 1 To KeyLen
            Keys(i) = Asc(Mid(UserKey, i, 1))
        Next i

        'Redimensionamos la matriz de los datos segun el tamaño del texto
        ReDim ConvAscii(Len(Text))

        'Convertimos cada caracter del texto a codigo ASCII
        For i = 1 To Len(Text)
            ConvAscii(i) = Asc(Mid(Text, i, 1))
        Next i

        'Si queremos codificar la cadena
        If Action = 1 Then
            'Ciframos cada código ASCII desplazandolo X posiciones
            For i = 1 To Len(Text)
                If un + 1 >= KeyLen Then
                    un = 1
                Else
                    un = un + 1
                End If
                Temp = (ConvAscii(i) + Keys(un))
                If Temp > 255 Then Temp = Temp - 255

                'Vamos creando el texto cifrado
                res = res & Chr(Temp)
            Next i
        ElseIf Action = 2 Then
            'Sino el modo de descodificar el texto
            For i = 1 To Len(Text)
                If un + 1 >= KeyLen Then
                    un = 1
                Else
                    un = un + 1
                End If
                Temp = (ConvAscii(i) - Keys(un))
                If Temp < 0 Then Temp = Temp + 255

                'Creamos el texto descifrado
                res = res & Chr(Temp)
            Next i
        End If
        EncryptString = res

    End Function

#End Region

    Sub CreaFichIni(ByRef sArchi As String, ByRef sTexto As String)
        Dim numArchi As Integer

        'Crea Archivo
        numArchi = FreeFile()
        FileOpen(numArchi, sArchi, OpenMode.Output)
        Print(numArchi, sTexto)
        FileClose(numArchi)

    End Sub

    Public Sub MeteFichIni(ByRef sArchi As String, ByRef sEtiqueta As String, ByRef sItem As String, ByRef sValor As String)

        funApi.WritePrivateProfileString(sEtiqueta, sItem, sValor, sArchi)
    End Sub

    Public Function SacaFichIni(ByRef sArchi As String, ByRef sEtiqueta As String, ByRef sItem As String, Optional ByRef sPorDefec As String = "") As String
        Dim lframa As String
        Dim linea As String
        Dim pos As Integer

        lframa = New String(Chr(0), 32767)
        pos = funApi.GetPrivateProfileString(sEtiqueta, sItem, "", lframa, Len(lframa), sArchi)
        If pos > 0 Then
            linea = Mid(lframa, 1, InStr(lframa, Chr(0)) - 1)
        Else
            linea = sPorDefec
        End If
        SacaFichIni = linea

    End Function

    Public Sub WaitSeconds(ByVal nSecs As Double)
        Dim t_OCR As Date
        Dim s_OCR As String = "0.00:00:" & nSecs.ToString.Replace(",", ".")

        Dim ts_OCR As TimeSpan

        ts_OCR = TimeSpan.Parse(s_OCR)

        t_OCR = System.DateTime.Now.Add(ts_OCR)
        While System.DateTime.Compare(Now, t_OCR) < 0
            System.Windows.Forms.Application.DoEvents()
        End While

    End Sub


End Module
