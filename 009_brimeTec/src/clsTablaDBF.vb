''' <summary>
''' Wraps a base table around a DBF file, so rows can either be held in memory or be read straight
''' from disk when needed. The constructor that takes an archive reads the header. abreDBF opens a
''' read-only stream, and leecampoDBF, leefilaDBF and leeTablaDBF seek into that stream using the
''' header's sizes. DBFdescarga removes the in-memory rows and sets SoloEstaLaCabecera; after that,
''' the default valor properties read single fields from the file, while DBFrecarga and filtraTabla
''' load the rows back. The stream and bEstoyOpen are shared state, so file reads only work between
''' abreDBF and cierraDBF.
''' </summary>
<Serializable()> _
Public Class clsTablaDBF
    Inherits funGene.clsTabla

    ''' <summary>
    ''' Header read from the file. Its bytestoheader, bytesperrecord and numrecords drive every file
    ''' offset, so it must be set before any read.
    ''' </summary>
    Public Cabecera As funGene.funDataBase.DBFHeader
    ''' <summary>
    ''' True after DBFdescarga has removed the in-memory rows, meaning values must come from the
    ''' file.
    ''' </summary>
    Public SoloEstaLaCabecera As Boolean

    'Propiedad para saber si el fichero está abierto.
    '====================================================================
    '0-Implementaciones
    Private bEstoyOpen As Boolean = False
    ''' <summary>
    ''' Read-only stream opened by abreDBF; it is Nothing while the file is closed.
    ''' </summary>
    Private fichero As System.IO.FileStream = Nothing
    ''' <summary>
    ''' Setting this only changes the flag; it neither opens nor closes the stream.
    ''' </summary>
    Public Property DBFestaOpen() As Boolean
        Get
            Return bEstoyOpen
        End Get
        Set(ByVal value As Boolean)
            bEstoyOpen = value
        End Set
    End Property
    '====================================================================

    '1-Creación de Clases
    '====================================================================
    Public Sub New(Optional ByVal _camposFijos As Integer = 1)
        MyBase.New(_camposFijos)
        iniciaClase()
    End Sub
    Public Sub New(ByVal aEstructuraTabla As ArrayList _
                  , Optional ByVal _camposFijos As Integer = 1)
        MyBase.New(aEstructuraTabla, _camposFijos)
        iniciaClase()
    End Sub
    Public Sub New(ByVal tablaOri As System.Data.DataTable _
                   , Optional ByVal _camposFijos As Integer = 1)
        MyBase.New(tablaOri, _camposFijos)
        iniciaClase()
    End Sub
    Public Sub New(ByVal oArchivo As funGene.clsArchivo _
                   , Optional ByVal _camposFijos As Integer = 1)
        MyBase.New(oArchivo, _camposFijos)
        iniciaClase()
        ' The header is read only when the archive has a full name; otherwise Cabecera stays
        ' Nothing, as set by iniciaClase, until recargaCabecera runs.
        If Archivo.NombreCompleto <> "" Then
            Cabecera = funGene.funDataBase.leeCabeceraDBF(Archivo.NombreCompleto)
        End If
    End Sub
    Public Function clonaClase() As clsTablaDBF
        Dim DBFsalida As New clsTablaDBF(1)
        DBFsalida.copiaClase(Me)
        Return DBFsalida
    End Function
    ''' <summary>
    ''' Copies Cabecera and the header-only flag but not the stream or bEstoyOpen, so a clone starts
    ''' closed.
    ''' </summary>
    Public Shadows Sub copiaClase(ByVal oClaseOri As clsTablaDBF)
        MyBase.copiaClase(oClaseOri)
        Cabecera = oClaseOri.Cabecera
        SoloEstaLaCabecera = oClaseOri.SoloEstaLaCabecera
    End Sub
    Private Sub iniciaClase()
        Cabecera = Nothing
        SoloEstaLaCabecera = False
    End Sub
    '====================================================================

    '2-Propias de DBF
    '====================================================================

    '=================================================================
    'Se encarga de abrir el fichero DBF y colocar el flujo de lectura
    'en el principio de los registros.
    Public Function abreDBF() As Boolean
        Try
            ' Any existing stream is closed first, so reopening does not keep a second handle on
            ' the file.
            If fichero Is Nothing = False Then
                fichero.Close()
            End If
            fichero = System.IO.File.Open(Archivo.NombreCompleto _
                                          , IO.FileMode.Open _
                                          , IO.FileAccess.Read)
            If Cabecera.tipo = Nothing Then
            End If
        Catch ex As Exception  ' No he podido, es posible que ya estuviese abierto.
            ' Any failure to open leaves the stream Nothing, which makes the result False.
            fichero = Nothing
        End Try
        ' The open state is derived only from whether a stream exists.
        bEstoyOpen = (fichero Is Nothing) = False
        '=================================================================
        Return bEstoyOpen
    End Function

    '=================================================================
    Public Sub cierraDBF()
        ' Can be called when already closed; it then just resets the state.
        If fichero Is Nothing = False Then
            fichero.Close()
        End If
        fichero = Nothing
        bEstoyOpen = False
    End Sub
    '=================================================================

    '=================================================================
    'Esta función, Filtra los datos de la Tabla. Para ello, tiene
    'que leer el DBF.
    Public Shadows Function filtraTabla(ByVal sCriterio As String) As Data.DataRow()
        ' The state is captured before reloading because DBFrecarga clears SoloEstaLaCabecera, and
        ' it is needed afterwards to restore header-only mode.
        Dim bDescarga As Boolean = SoloEstaLaCabecera
        If bDescarga Then
            DBFrecarga()
        End If
        Dim salida() As Data.DataRow = MyBase.filtraTabla(sCriterio)
        If bDescarga Then
            ' Drops the rows again so the table returns to header-only mode after filtering.
            DBFdescarga()
        End If
        Return salida
    End Function

    '=================================================================
    'Obtiene el valor de un campo. (utilizando el objeto Campo)
    Public Function leecampoDBF(ByVal fila As Integer, ByVal campo As Integer) As Object
        ' The index counts only file columns; CamposFijos skips the leading fixed entries. For
        ' example, with 1 fixed field, campo 0 maps to misCampos(1).
        Dim micampo As funGene.clsCampo = misCampos(campo + CamposFijos)
        Return leecampoDBF(fila, micampo)
    End Function
    Public Function leecampoDBF(ByVal fila As Integer, ByVal miCampo As funGene.clsCampo) As Object
        Try
            If bEstoyOpen Then
                If miCampo Is Nothing = False Then
                    ' Only rows that pass the InterCerrado check from 0 to numrecords - 1 are
                    ' read.
                    If funGene.funMates.InterCerrado(0, fila, Cabecera.numrecords - 1) Then
                        Dim salida As Object
                        Dim arrBytesValor(miCampo.Tamaño - 1) As Byte
                        ' The +1 skips the byte at the start of each record. For example, with
                        ' bytestoheader 97, bytesperrecord 50, row 2 and offset 10, the read
                        ' starts at 97 + 1 + 100 + 10 = 208.
                        Dim posInicioDatos As Integer = (Cabecera.bytestoheader + 1) _
                                                        + (Cabecera.bytesperrecord * fila) _
                                                        + miCampo.offset

                        'Coloca el puntero al inicio del campo.
                        fichero.Seek(posInicioDatos, IO.SeekOrigin.Begin)

                        'Lee los bytes que contiene.
                        fichero.Read(arrBytesValor, 0, miCampo.Tamaño)

                        'Lo pasa al tipo pertinente.
                        salida = funGene.funDataBase.devuelveValor(arrBytesValor, miCampo)

                        Return salida
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
        ' A closed file, a Nothing field, a row out of range or any error all return Nothing, the
        ' same as an empty value.
        Return Nothing
    End Function

    '=================================================================
    'Devuelve una Fila de datos del fichero DBF.
    Public Function leefilaDBF(ByVal nFila As Integer) As Data.DataRow
        ' The row is built from the base table's schema, so every field of the file needs a
        ' matching column name.
        Dim misDatos As Data.DataRow = MyBase.Tabla.NewRow()
        Try
            If bEstoyOpen Then
                If funGene.funMates.InterCerrado(0, nFila, Cabecera.numrecords - 1) Then
                    ' No per-field offset is used here; fields are read one after another in
                    ' misCampos order, which must match the file's layout.
                    Dim inicioFila As Integer = (Cabecera.bytestoheader + 1) _
                                                + (Cabecera.bytesperrecord * nFila)
                    'Lleva el scanner de lectura al inicio de la fila.
                    fichero.Seek(inicioFila, IO.SeekOrigin.Begin)

                    'Vamos leyendo cada uno de los campos de la fila.
                    For Each kCampo As funGene.clsCampo In misCampos
                        ' Sistema fields take no bytes in the file, so they are skipped without
                        ' moving the stream.
                        If kCampo.Sistema = False Then
                            Dim arrBytesValor(kCampo.Tamaño - 1) As Byte

                            'Lee los bytes que contiene.
                            fichero.Read(arrBytesValor, 0, kCampo.Tamaño)

                            'Lo pasa al tipo pertinente
                            misDatos.Item(kCampo.Nombre) = funGene.funDataBase.devuelveValor(arrBytesValor, kCampo)
                        End If
                    Next

                    Return misDatos
                End If
            End If
        Catch ex As Exception
        End Try
        Return Nothing
    End Function
    '=================================================================

    '=================================================================
    'Esta función borra el contenido y crea toda la tabla, al completo.
    'NO LEE MEMOS!!!
    Public Function leeTablaDBF() As System.Data.DataTable
        Dim _Tabla As System.Data.DataTable = Nothing
        Try
            If bEstoyOpen Then
                ' Positions the stream at the first record's leading byte; each pass of the loop
                ' then skips that byte before reading the fields. Records stay aligned only if the
                ' field sizes add up to bytesperrecord - 1.
                fichero.Seek(Cabecera.bytestoheader, IO.SeekOrigin.Begin)

                ' The copy comes from the base table's structure and is emptied, so the returned
                ' table is separate from the held rows.
                _Tabla = MyBase.todaLaTabla(False, False)
                _Tabla.Clear()
                For i As Integer = 0 To Cabecera.numrecords - 1
                    fichero.Seek(1, IO.SeekOrigin.Current)
                    Dim oRow As DataRow = _Tabla.NewRow
                    For Each kCampo As funGene.clsCampo In misCampos
                        If kCampo.Sistema = False Then
                            Dim arrBytesValor(kCampo.Tamaño - 1) As Byte

                            'Lee los bytes que contiene.
                            fichero.Read(arrBytesValor, 0, kCampo.Tamaño)

                            'Lo pasa al tipo pertinente
                            oRow.Item(kCampo.Nombre) = funGene.funDataBase.devuelveValor(arrBytesValor, kCampo)

                        End If
                    Next
                    _Tabla.Rows.Add(oRow)
                    oRow = Nothing
                Next
            End If
        Catch ex As Exception
            ' Any error discards the partly built table, and the caller gets Nothing.
            _Tabla = Nothing
        End Try

        Return _Tabla
    End Function
    '=================================================================

    '=================================================================
    'Descarga el DBF.
    '¿ Puede haber algún problema ?
    Public Function DBFdescarga() As Boolean
        ' Header-only mode is entered only when the base removal reports success.
        Dim salida = MyBase.removeFilas()
        If salida Then
            SoloEstaLaCabecera = True
        End If
        Return salida
    End Function
    '=================================================================

    '=================================================================
    'Carga el DBF.
    '¿ Puede haber algún problema ?
    Public Function DBFrecarga() As Boolean
        Try
            If bEstoyOpen = False Then
                ' Opens the file if needed; if opening fails, nothing is changed.
                If abreDBF() = False Then Return False
            End If
            If bEstoyOpen Then
                MyBase.Abierta = True
                ' Existing rows are cleared so that reloading never duplicates them.
                MyBase.removeFilas()
                For i As Integer = 0 To Cabecera.numrecords - 1
                    Dim miNewRow As Data.DataRow = leefilaDBF(i)
                    ' RecNo is 1-based, so file row 0 gets 1.
                    miNewRow.Item(MyBase.campoRecNo) = i + 1
                    ' With 3 fixed fields, both area and length are set; with 2, only length; with
                    ' 1, neither.
                    If MyBase.CamposFijos >= 3 Then
                        miNewRow.Item(MyBase.campoArea) = 0
                    End If
                    If MyBase.CamposFijos >= 2 Then
                        miNewRow.Item(MyBase.campoLongitud) = 0
                    End If
                    MyBase.addFila(miNewRow)
                Next
                SoloEstaLaCabecera = False
            End If
            ' The file is closed after every successful load, even if it was already open before
            ' the call, so later leecampoDBF reads need abreDBF again.
            cierraDBF()
            Return True
        Catch ex As Exception
            ' If leefilaDBF returns Nothing for a row, the Item assignment throws and ends here
            ' with False, leaving the rows loaded so far in the table.
            Return False
        End Try

    End Function
    '=================================================================

    '=================================================================
    'Recarga la Cabecera del fichero DBF.
    Public Function recargaCabecera() As Boolean
        ' Without a full name, the current header is kept and False is returned.
        If Archivo.NombreCompleto <> "" Then
            Cabecera = funGene.funDataBase.leeCabeceraDBF(Archivo.NombreCompleto)
            Return True
        End If
        Return False
    End Function
    '=================================================================

    <System.Xml.Serialization.XmlIgnore()> _
    Default Public Overloads Property valor(ByVal nFila As Integer _
                                   , ByVal nombreCampo As String) As Object
        Get
            ' In header-only mode, one field is read from disk, which needs the stream opened by
            ' abreDBF; otherwise the result is Nothing.
            If Me.SoloEstaLaCabecera Then
                Dim micampo As funGene.clsCampo = buscaCampo(nombreCampo)
                Return leecampoDBF(nFila, micampo)
            Else
                Return MyBase.valor(nFila, nombreCampo)
            End If
        End Get
        Set(ByVal Value As Object)
            If Me.SoloEstaLaCabecera Then
                ' All rows are loaded first, which also closes the file, so that the value can be
                ' written into the in-memory table.
                Me.DBFrecarga()
                MyBase.valor(nFila, nombreCampo) = Value
            Else
                MyBase.valor(nFila, nombreCampo) = Value
            End If
        End Set
    End Property
    <System.Xml.Serialization.XmlIgnore()> _
    Default Public Overloads ReadOnly Property valor(ByVal nFila As Integer, ByVal nColu As Integer) As Object
        Get
            ' Follows the same rule as the named overload; in header-only mode, nColu is shifted
            ' by CamposFijos inside leecampoDBF.
            If Me.SoloEstaLaCabecera Then
                Return leecampoDBF(nFila, nColu)
            Else
                Return MyBase.valor(nFila, nColu)
            End If
        End Get
    End Property
    '====================================================================

End Class
