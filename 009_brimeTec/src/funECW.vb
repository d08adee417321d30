Imports System.Runtime.InteropServices
Imports funGene.funMates

Public Module funECW
    Private imagen As Image

    Public Declare Function NCScbmOpenFileView Lib "NCSEcw.dll" (ByVal pszUrlPath As String, ByRef pNCSFileView As IntPtr, ByVal dummy As IntPtr) As Integer

    Public Declare Function NCScbmCloseFileViewEx Lib "NCSEcw.dll" (ByVal pNCSFileView As IntPtr, ByVal bFreeCachedFile As Boolean) As Integer

    Public Declare Function NCScbmGetViewFileInfo Lib "NCSEcw.dll" (ByVal pNCSFileView As IntPtr, ByRef pNCSFileInfo As IntPtr) As Integer

    Public Declare Function NCScbmSetFileView Lib "NCSEcw.dll" (ByVal pNCSFileView As IntPtr, nBands As Integer, ByVal pBandList() As Object, nTopX As Integer, nLeftY As Integer, nBottomX As Integer, nRightY As Integer, nSizeX As Integer, nSizeY As Integer) As Byte

    Public Declare Function NCScbmReadViewLineRGB Lib "NCSEcw.dll" (ByVal pNCSFileView As IntPtr, ByVal pRGBTriplets As Byte()) As Byte

    Public Declare Function NCSEcwCompressAllocClient Lib "NCSEcwC.dll" () As IntPtr
    Public Declare Function NCSEcwCompressOpen Lib "NCSEcwC.dll" (ByVal pinfo As IntPtr, ByVal bCalculateSizesOnly As Boolean) As Byte
    Public Declare Function NCSEcwCompress Lib "NCSEcwC.dll" (ByVal pNCSFileView As IntPtr) As Byte
    Public Declare Function NCSEcwCompressClose Lib "NCSEcwC.dll" (ByVal pNCSFileView As IntPtr) As Byte

    ''' <summary>
    ''' Opens the file, maps the world window Left..Right and Bottom..Top to pixel indices, and
    ''' reads that view into a 24-bit bitmap one line at a time. Returns Nothing on any failure, and
    ''' shows messages only when bActivaAvisos is set.
    ''' </summary>
    Public Function LoadPictureECW(fileName As String, Left As Single, Right As Single, Bottom As Single, Top As Single, Width As Single, Height As Single, bActivaAvisos As Boolean) As Bitmap
        Dim esaIme As NCSFileViewFileInfo = New NCSFileViewFileInfo
        Dim nResult As Integer
        Dim pNCSViewInfo As IntPtr = New IntPtr
        Dim pNCSFileView As IntPtr = New IntPtr
        Dim aX As Single
        Dim aY As Single
        Dim x As Single
        Dim y As Single
        Dim bb As Single
        Dim anchoCelda As Single
        Dim altoCeldas As Single
        Dim anch As Single
        Dim est As Single
        Dim i As Integer
        Dim imagenECW As Bitmap = Nothing

        Try
            'Get a view handle for the desired file
            nResult = NCScbmOpenFileView(fileName, pNCSFileView, 0)
            If nResult > 0 Then
                If bActivaAvisos Then MsgBox("Error al abrir el archivo " & fileName)
                Return Nothing
            End If

            'Get the view information
            nResult = NCScbmGetViewFileInfo(pNCSFileView, pNCSViewInfo)
            If (nResult > 0) Then
                If bActivaAvisos Then MsgBox("Error al obtener información del archivo " & fileName)
                NCScbmCloseFileViewEx(pNCSFileView, True)
                Return Nothing
            End If

            'Copy the pointer to our structure
            esaIme = Marshal.PtrToStructure(pNCSViewInfo, esaIme.GetType())

            'Get size of image view
            If esaIme.fCellIncrementX < 0.0 Then
                ' A negative increment means the origin is on the far edge, so aX is moved to the
                ' opposite edge. anchoCelda is the ground width, so 401 cells of 2.5 give 1002.5.
                aX = esaIme.fOriginX + esaIme.fCellIncrementX * esaIme.nSizeX - 1
                anchoCelda = -esaIme.fCellIncrementX * esaIme.nSizeX
            Else
                aX = esaIme.fOriginX
                anchoCelda = esaIme.fCellIncrementX * esaIme.nSizeX
            End If

            If esaIme.fCellIncrementY < 0.0 Then
                aY = esaIme.fOriginY + esaIme.fCellIncrementY * esaIme.nSizeY - 1
                altoCeldas = -esaIme.fCellIncrementY * esaIme.nSizeY
            Else
                aY = esaIme.fOriginY
                altoCeldas = esaIme.fCellIncrementY * esaIme.nSizeY
            End If
            ' World coordinate to pixel index: the fraction of the extent times (nSizeX - 1). With
            ' nSizeX 1001 and Left halfway across the extent, x is 500.
            x = (Left - aX) / anchoCelda * (esaIme.nSizeX - 1)
            anch = (Right - aX) / anchoCelda * (esaIme.nSizeX - 1)
            y = (Bottom - aY) / altoCeldas * (esaIme.nSizeY - 1)
            est = (Top - aY) / altoCeldas * (esaIme.nSizeY - 1)

            ' For a negative increment, y and est are mirrored against the pixel count.
            If esaIme.fCellIncrementY < 0.0 Then
                est = esaIme.nSizeY - 1 - est
                y = esaIme.nSizeY - 1 - y
            End If
            ' Puts y before est whatever order Bottom and Top arrive in.
            If y > est Then
                bb = y
                y = est
                est = bb
            End If
            If esaIme.fCellIncrementX < 0.0 Then
                x = esaIme.nSizeX - 1 - x
                anch = esaIme.nSizeX - 1 - anch
            End If
            ' Same ordering for columns, so x is not greater than anch.
            If x > anch Then
                bb = x
                x = anch
                anch = bb
            End If
            ' The output is never larger than the window in pixels. A 300x200 pixel window asked
            ' for at 800x600 gives 300x200. Both sizes are replaced even when only one is too big.
            If (anch - x < Width) Or (est - y < Height) Then
                Width = anch - x
                Height = est - y
            End If

            'Specify which image information we are interested in
            Dim bandas(Math.Min(esaIme.nBands, 3) - 1) As Object
            ' Band indices 0, 1 and 2 for the RGB read, limited to the bands the file has.
            For i = 0 To bandas.Length - 1
                bandas(i) = New Object
                bandas(i) = i
            Next

            ' The Single coordinates and sizes are converted to the Integer parameters, so they
            ' are rounded to whole pixels here.
            nResult = NCScbmSetFileView(pNCSFileView, bandas.Length, bandas, x, y, anch, est, Width, Height)

            ' Any positive result from setting the view ends the load with Nothing.
            If nResult > 0 Then
                If bActivaAvisos Then MsgBox("Error al abrir el archivo " & fileName)
                NCScbmCloseFileViewEx(pNCSFileView, True)
                Return Nothing
            End If

            ' Create a byte array to store our image data
            Dim rgb(3 * esaIme.nSizeX - 1) As Byte
            imagenECW = New Bitmap(Width, Height, Imaging.PixelFormat.Format24bppRgb)

            ' Each read returns the next line of the view, so rows are filled strictly from top to
            ' bottom. The Singles x and y are reused here as loop counters.
            For y = 0 To Height - 1
                ' Get each line of the image
                nResult = NCScbmReadViewLineRGB(pNCSFileView, rgb)

                ' Use the pixel information...
                For x = 0 To Width - 1
                    Dim elColor As Color
                    ' Each pixel is three consecutive bytes in R, G, B order.
                    elColor = Color.FromArgb(255, rgb(x * 3 + 0), rgb(x * 3 + 1), rgb(x * 3 + 2))
                    imagenECW.SetPixel(x, y, elColor)
                Next x
            Next y
        Catch ex As Exception
            ' Exceptions are not reported. The caller only sees Nothing.
            If pNCSFileView <> IntPtr.Zero Then NCScbmCloseFileViewEx(pNCSFileView, True)
            Return Nothing
        End Try

        'Close the file view handle
        nResult = NCScbmCloseFileViewEx(pNCSFileView, True)
        ' The view is closed with its cached file freed. A close error is only reported, and the
        ' bitmap is still returned.
        If nResult <> 0 Then
            If bActivaAvisos Then MsgBox("ERROR ECW08: Close ECW: Error al intentar cerrar el fichero " & fileName)
        End If

        Return imagenECW
    End Function

    ''' <summary>
    ''' Values are copied as read from the file. xMin and yMin hold the origin, which is not the
    ''' minimum when an increment is negative.
    ''' </summary>
    Public Structure ECWInfo
        Dim xMin As Single
        Dim yMin As Single
        Dim ancho As Integer
        Dim alto As Integer
        Dim pasoX As Single
        Dim pasoY As Single
        Dim unidad As UnidadesLongitud
    End Structure

    ''' <summary>
    ''' The member order gives the values 0 to 3, which the byte read from the file maps onto.
    ''' Reordering changes that mapping.
    ''' </summary>
    Public Enum UnidadesLongitud
        ninguna
        metros
        grados
        pies
    End Enum

    ''' <summary>
    ''' Fills esaInfo from the file header. Messages are always shown. The result is True even if
    ''' closing the file fails.
    ''' </summary>
    Public Function LoadInfoECW(path As String, ByRef esaInfo As ECWInfo) As Boolean
        Dim esaIme As NCSFileViewFileInfo = New NCSFileViewFileInfo
        Dim nResult As Integer
        Dim pNCSViewInfo As IntPtr = New IntPtr
        Dim pNCSFileView As IntPtr = New IntPtr

        'Open the view on the desired file
        nResult = NCScbmOpenFileView(path, pNCSFileView, 0)
        If nResult > 0 Then
            MsgBox("Error al abrir el archivo " & path)
            Return False
        End If

        'Get the information about the view
        nResult = NCScbmGetViewFileInfo(pNCSFileView, pNCSViewInfo)
        If (nResult > 0) Then
            MsgBox("Error al obtener información del archivo " & path)
            NCScbmCloseFileViewEx(pNCSFileView, True)
            Return False
        End If

        'Copy the pointer to our structure
        esaIme = Marshal.PtrToStructure(pNCSViewInfo, esaIme.GetType())

        With esaInfo
            .xMin = esaIme.fOriginX
            .yMin = esaIme.fOriginY

            .ancho = esaIme.nSizeX
            .alto = esaIme.nSizeY
            .pasoX = esaIme.fCellIncrementX
            .pasoY = esaIme.fCellIncrementY
            ' The unit byte is converted to the enum. Values above 3 have no named member.
            .unidad = esaIme.eCellSizeUnits
        End With

        nResult = NCScbmCloseFileViewEx(pNCSFileView, True)
        If nResult <> 0 Then
            MsgBox("ERROR ECW08: Close ECW: Error al intentar cerrar el fichero " & path)
        End If
        Return True

    End Function

    ''' <summary>
    ''' Writes a 500x500, three-band test image to path. Pixel data comes from externa.ReadCallback.
    ''' </summary>
    Public Function SavePictureECW(path As String) As Boolean
        'Prepare the ECW compressor client DLL for compression
        Dim NCSEcwCompressClientInstance As New NCSEcwCompressClient
        NCSEcwCompressClientInstance = Marshal.PtrToStructure(NCSEcwCompressAllocClient(), NCSEcwCompressClientInstance.GetType())

        Dim NCSEcwCompressInstance As IntPtr
        Dim ReadCallbackInstance As ReadCallbacki
        Dim Result As Integer
        Dim Anade As funECW.externa


        'Prepare the NCSEcwCompress API interface
        'We are going to process all three bands in the image
        NCSEcwCompressClientInstance.nInputBands = 3
        'The output data size is the same as that of the input image
        NCSEcwCompressClientInstance.nInOutSizeX = 500
        NCSEcwCompressClientInstance.nInOutSizeY = 500
        'Set compression format and parameters
        NCSEcwCompressClientInstance.eCompressFormat = 4
        ' A target compression ratio of 10 to 1.
        NCSEcwCompressClientInstance.fTargetCompression = 10
        'Set compression output filename
        NCSEcwCompressClientInstance.szOutputFilename = path
        'Set ECW callback function
        Anade = New funECW.externa
        ' The native compressor calls this delegate once for each line.
        ReadCallbackInstance = New ReadCallbacki(AddressOf Anade.ReadCallback)
        NCSEcwCompressClientInstance.pReadCallback = Marshal.GetFunctionPointerForDelegate(ReadCallbackInstance)
        NCSEcwCompressInstance = Marshal.GetIUnknownForObject(NCSEcwCompressClientInstance)

        'Create compression thread
        Result = NCSEcwCompressOpen(NCSEcwCompressInstance, False)
        SavePictureECW = (Result = 0)

        'Compress the image
        If SavePictureECW Then
            Result = NCSEcwCompress(NCSEcwCompressInstance)
            SavePictureECW = (Result = 0)
        End If

        'Close the Compressor
        Result = NCSEcwCompressClose(NCSEcwCompressInstance)
        If Result <> 0 Then SavePictureECW = False
        GC.KeepAlive(ReadCallbackInstance)
    End Function

    Public Class externa
        Public Function ReadCallback(ByRef pClient As IntPtr,
                                    ByVal nNextLine As UInt32,
                                    ByRef ppInputArray As IntPtr) As Boolean

            Dim ourClient As NCSEcwCompressClient = New NCSEcwCompressClient
            Dim ourClientData As ReadInfo

            Try
                'Copy the pointer to our structure
                ourClient = Marshal.PtrToStructure(pClient, ourClient.GetType())

                'Get information such as, size of image and its data from class's private parameters
                ourClientData = ourClient.pClientData

                'Write test data into the line buffer
                Dim Data(3 * ourClient.nInOutSizeX - 1) As Single
                For band As UInt32 = 0 To ourClient.nInputBands - 1
                    For sample As UInt32 = 0 To ourClient.nInOutSizeX - 1
                        If (sample \ 30) Mod 2 = band Or (nNextLine \ 30) Mod 2 = band Then
                            Data(sample * 3 + band) = 1000.0F
                        Else
                            Data(sample * 3 + band) = 0
                        End If
                    Next
                Next

                'Copy line to NCSEcw layer
                Marshal.Copy(Data, 0, ppInputArray, Data.Length)
            Catch ex As Exception
                ' Returning False reports the read failure to the compressor.
                Return False
            End Try
            Return True
        End Function
    End Class


    ''' <summary>
    ''' Sequential layout. The field order and types must match the native structure exactly.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
    Private Structure EcwCompressionTask
        Dim eInputError As Byte
        ' ECS internal error if input error is raised
        Dim szTmpDir As String
        ' Directory to place temporary files in
        Dim pQmf As IntPtr
        ' ecw_cln_qmf_Handle
        Dim OutputHandle As Byte
        ' Output file handle (read/write/append as necessary)
        ' wf_file (in ecw_cln_w_file.h) currently not exposed,
        ' so using a void* for now
        Dim pClient As IntPtr
        ' User input structure (read only)
        Dim tThread As UInt32
        ' Compression thread handle
        Dim bKillThread As Boolean
        ' Make thread suicide!
        Dim nNextInputLine As UInt32
        ' Pull-type pipeline. Monotonically increasing index.
        ' Next input line NCSEcwReadStatus might want to read.
        Dim pQueuePool As IntPtr
        ' Pool of available buffers
        Dim pReadQueue As IntPtr
        ' Buffers to be compressed
        Dim pFreeQueue As IntPtr
        ' Completed, can be returned to pool
        Dim ppLines As IntPtr
        ' Set of pointers into current buffer
        Dim eInternalFormat As Byte
        ' ECW, JP2 or OTHER
        Dim pReadCallback As IntPtr
        Dim pStatusCallback As IntPtr
        Dim pCancelCallback As IntPtr
    End Structure

    ''' <summary>
    ''' Read from native memory with PtrToStructure, so fields must stay in the native order.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
    Private Structure NCSEcwCompressClient
        Dim szInputFilename As String
        ' !< Full path to the file and fileName on disk or fileName if applicable
        Dim szOutputFilename As String
        ' !< Full path to the file and fileName on disk or fileName if applicable
        Dim fTargetCompression As Single
        ' !< Target compression ratio value
        Dim eCompressFormat As Byte
        ' !< NCSEcwCompressFileFormat (not used at this level)
        Dim eCompressHint As Byte
        ' !< Not used for GDT writing at this level
        Dim nBlockSizeX As UInt32
        ' !< Block width  (default 64, 0 = disabled)
        Dim nBlockSizeY As UInt32
        ' !< Block height (default 64, 0 = disabled)
        Dim nInOutSizeX As UInt32
        ' !< Row width    (default whole image)
        Dim nInOutSizeY As UInt32
        ' !< Column height
        Dim nInputBands As UInt32
        ' !< TotalBands
        Dim nOutputBands As UInt32
        ' !< TotalBands
        Dim uInputSize As UInt64
        ' !< Uncompressed file size as read from input metadata if present
        Dim fCellIncrementX As Double
        ' !< Size of pixels on the ground (0 if unknown)
        Dim fCellIncrementY As Double
        ' !< ""
        Dim fOriginX As Double
        ' !< Ground coordinates (0 if unknown)
        Dim fOriginY As Double
        ' !< ""
        Dim eCellSizeUnits As Byte
        ' !< Units for cell size (CellIncrementX/Y)
        Dim szDatum As String
        ' !< Default to unknown - input from file's metadata if present
        Dim szProjection As String
        ' !< Default to unknown - input from file's metadata if present
        Dim pReadCallback As IntPtr
        ' !< Pull callback function specified by the application
        Dim pStatusCallback As IntPtr
        ' !< Progress updates and error event handler
        Dim pCancelCallback As IntPtr
        ' !< Flag checked periodially by ECCS
        Dim pClientData As Object
        ' !< Pointer to user-specific data
        Dim pTask As EcwCompressionTask
        ' !< Reserved - internal use only
        Dim fActualCompression As Single
        ' !< Ratio of uInputSize to nOutputSize
        Dim fCompressionSeconds As Double
        ' !< Wall clock time to create image
        Dim fCompressionMBSec As Double
        Dim nOutputSize As UInt64
        ' !< The resulting file size
    End Structure

    ''' <summary>
    ''' The signature must match ReadCallback, because the delegate is passed as a function pointer.
    ''' </summary>
    Public Delegate Function ReadCallbacki(ByRef pClient As IntPtr,
                                           ByVal nNextLine As UInt32,
                                           ByRef ppInputArray As IntPtr) As Boolean

    <StructLayout(LayoutKind.Sequential)>
    Public Structure ReadInfo
        Dim pNCSFileView As IntPtr
        ' Ptr to NCSFileView* (opaque)
        Dim ppInputBandBufferArray As IntPtr
        ' Current buffers^ of pixels .... band, x are otherwise uninitialized
        Dim nPercentComplete As UInt32
        ' Threads don see it updated until they're done
        Dim pErrorBufferas As Byte()
        ' Points to the output of the most recent NCScbmGetViewLineRGB call.
        'Written to with NCScbmSetViewLineRGB.
    End Structure


    ''' <summary>
    ''' VB structures default to sequential layout. PtrToStructure relies on this field order
    ''' matching the native file info.
    ''' </summary>
    Private Structure NCSFileViewFileInfo
        Dim nSizeX As UInt32
        'Bands in the image
        Dim nSizeY As UInt32
        Dim nBands As UInt16
        'NCSCompressionType:	/*!< If applicable - compression type metadata was present */
        Dim nCompressionRate As UInt16
        Dim eCellSizeUnits As Byte
        Dim fCellIncrementX As Double
        Dim fCellIncrementY As Double
        Dim fOriginX As Double
        Dim fOriginY As Double
        Dim szDatum As String
        Dim szProjection As String
    End Structure

    ''' <summary>
    ''' Renders the grid as greys by nearest sampling. The grid must have at least as many rows and
    ''' columns as the output, otherwise the result is Nothing.
    ''' </summary>
    Public Function LoadPictureBin(malla As clsMallaSingle, ancho As Integer, alto As Integer, nColorMax As Integer, nColorMin As Integer) As Bitmap
        Dim elColor As Color
        Dim ene As Integer
        Dim i As Integer
        Dim j As Integer
        Dim valor As Single
        Dim fila As Integer
        Dim columna As Integer
        Dim px As Single
        Dim py As Single
        Dim cx As Single
        Dim imacolor As Bitmap

        If malla.Filas >= alto And malla.Colus >= ancho Then
            ' Grid rows per output row. With 1000 rows and alto 250 this is 4.
            px = malla.Filas / alto
            py = malla.Colus / ancho
            'Elegir pixel centro de la celda
            cx = px / 2
            Dim cy As Single = py / 2
        Else
            Return Nothing
        End If


        imacolor = New Bitmap(ancho, alto, Imaging.PixelFormat.Format24bppRgb)
        ' A flat grid skips drawing to avoid dividing by zero, and the bitmap is returned without
        ' any pixels set.
        If malla.ValorMax - malla.ValorMin > 0 Then
            For i = 0 To alto - 1
                For j = 0 To ancho - 1
                    columna = CInt(j * py) + 1
                    columna = fMax(1, fMin(columna, malla.Colus))
                    ' Rows are flipped, so output row 0 reads grid row Filas. Grid indices are
                    ' 1-based and are clamped to the grid. Example: px 4 and i 10 give row 960.
                    fila = malla.Filas - CInt(i * px)
                    fila = fMax(1, fMin(fila, malla.Filas))
                    valor = malla.aMatriz(fila, columna)
                    If valor = malla.ValorNulo Then
                        elColor = Color.Transparent
                    Else
                        ' Linear stretch. With a value range of 0 to 100 and a colour range of 50
                        ' to 250, the value 25 gives 50 + 50 = 100.
                        ene = (valor - malla.ValorMin) * (nColorMax - nColorMin) / (malla.ValorMax - malla.ValorMin)
                        ene = ene + nColorMin
                        ' Clamped to 0 to 255 so that values outside the grid range cannot make
                        ' FromArgb throw.
                        ene = fMax(0, fMin(ene, 255))
                        elColor = Color.FromArgb(255, ene, ene, ene)
                    End If
                    imacolor.SetPixel(j, i, elColor)
                Next
            Next
        End If

        Return (imacolor)

    End Function
    End Module
