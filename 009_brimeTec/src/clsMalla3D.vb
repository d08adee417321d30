' Stores a 3D grid as two binary files and reads it back. The .ndx index holds a 22-byte header
' (version, bounds, UTM zone, cell step, null value) followed by one 6-byte entry per cell. The
' .g3d data file holds, for each cell, the (thickness, value) pairs gathered from a set of rasters
' and sorted by value. escribeFichero builds both files from a byte grid's geometry, using
' dameMurosOrdenados for each cell. abreFichero and buscaFichero open an existing pair by loading
' the header into the inherited grid properties through leeCabeceraNDX. leeSondeoG3D then seeks
' through the index to read one cell's list, and it only works after abreFichero succeeds, because
' bAbierto and offsetCabecera are set there and escribeFichero leaves bAbierto unchanged.
Imports System.Drawing

Public Class clsMalla3D
  Inherits clsMalla(Of Single)
  Implements funGene.funDeclara.IConArchivo

  '
  '  Métodos 
  '    iniciaClase
  '    New
  '    abreFichero
  '    buscaFichero
  '    escribeFichero
  '    dameMurosOrdenados
  '    leeCabeceraNDX
  '    leeSondeoG3D
  '    
  Private oArchivo As funGene.clsArchivo
  ''' <summary>
  ''' Path of the .ndx companion file; abreFichero and escribeFichero set it to the .g3d base name
  ''' with the .ndx extension, and leeSondeoG3D opens it.
  ''' </summary>
  Private oArchivoNDX As funGene.clsArchivo
  ''' <summary>
  ''' Gates leeSondeoG3D; only abreFichero sets it to True, after both the .g3d file and its .ndx
  ''' header have been found and read.
  ''' </summary>
  Private bAbierto As Boolean
  Private bHeCambiado As Boolean
  ''' <summary>
  ''' Byte length of the .ndx header (1+4+4+4+4+1+2+2 = 22), set by leeCabeceraNDX and used as the
  ''' start of the per-cell index entries.
  ''' </summary>
  Private offsetCabecera As Integer

  ''' <summary>
  ''' Compared against lower-cased extensions, so it must stay lower case.
  ''' </summary>
  Public Shared miExtension As String = "g3d"


#Region "Propiedades públicas"

  Public Property Abierto As Boolean
    Get
      Return bAbierto
    End Get
    Set(ByVal value As Boolean)
      bAbierto = value  ' No debería poderse cambiar
    End Set
  End Property
  Public Property Archivo As funGene.clsArchivo Implements funGene.funDeclara.IConArchivo.Archivo
    Get
      Return oArchivo
    End Get
    Set(ByVal value As funGene.clsArchivo)
      ' Stores a copy, so later changes to the caller's object do not reach this grid.
      oArchivo = value.clonaClase
    End Set
  End Property

  Public Property Descripcion As String Implements funGene.funDeclara.IConArchivo.Descripcion
    Get
      Return oArchivo.Descripcion
    End Get
    Set(ByVal Value As String)
      oArchivo.Descripcion = Value
    End Set
  End Property

  Public Property Fecha As Date Implements funGene.funDeclara.IConArchivo.Fecha
    Get
      Return oArchivo.Fecha
    End Get
    Set(ByVal Valor As Date)
      oArchivo.Fecha = Valor
    End Set
  End Property

  Public Property Filtro As String Implements funGene.funDeclara.IConArchivo.Filtro
    Get
      Return oArchivo.Filtro
    End Get
    Set(ByVal Valor As String)
      oArchivo.Filtro = Valor
    End Set
  End Property

  Public Property HayCambios() As Boolean Implements funGene.funDeclara.IConArchivo.HayCambios
    Get
      Return bHeCambiado
    End Get
    Set(ByVal Valor As Boolean)
      bHeCambiado = Valor
    End Set
  End Property

  Public Overrides Property IDE() As Integer Implements funGene.funDeclara.IConArchivo.IDE
    Get
      Return MyBase.IDE
    End Get
    Set(ByVal value As Integer)
      MyBase.IDE = value
    End Set
  End Property

  Public Property Nombre As String Implements funGene.funDeclara.IConArchivo.Nombre
    Get
      Return oArchivo.Nombre
    End Get
    Set(ByVal Value As String)
      ' Blank or all-space names are ignored and the current name is kept.
      If Value.Trim <> "" Then oArchivo.Nombre = Value
    End Set
  End Property

#End Region


  Public Sub New()

    iniciaClase()

  End Sub

  Public Sub New(ByVal eseArchivo3D As funGene.clsArchivo)

    Me.New()
    abreFichero(eseArchivo3D)

  End Sub

  Private Sub iniciaClase()
    MyBase.IDE = 0
    oArchivo = New funGene.clsArchivo
    oArchivo.Nombre = "Rejilla 3D"
    oArchivo.Descripcion = "Rejilla 3D hidrogeológica"
    oArchivo.Filtro = "Rejilla 3D (*.g3d)|*.g3d"
    oArchivoNDX = New funGene.clsArchivo
    bAbierto = False
    bHeCambiado = False
  End Sub

  Public Function abreFichero(ByVal oArchi3D As funGene.clsArchivo) As Boolean
    bAbierto = False
    ' Opening needs a non-empty .g3d path (any case), an existing file, and a readable .ndx with
    ' the same base name in the same folder; if any check fails, the result is False.
    If oArchi3D.NombreCompleto <> "" AndAlso oArchi3D.ExtensionArchivo.ToLower = miExtension Then
      If funGene.buscaDir(oArchi3D.NombreCompleto, FileAttribute.Normal) <> "" Then
        If leeCabeceraNDX(New funGene.clsArchivo(oArchi3D.PathBarra & oArchi3D.NombreArchivo & ".ndx")) Then
          ' Lee los datos generales..
          oArchi3D.Nombre = oArchivo.Nombre
          oArchi3D.Descripcion = oArchivo.Descripcion
          oArchi3D.Filtro = oArchivo.Filtro
          oArchi3D.Fecha = funGene.dameLaFecha(oArchi3D.NombreCompleto)
          oArchivo = oArchi3D.clonaClase
          oArchivoNDX.NombreCompleto = oArchi3D.PathBarra & oArchi3D.NombreArchivo & ".ndx"
          bAbierto = True
        End If ' Lee la cabecera con su formato
      End If
    End If
    Return bAbierto

  End Function

  Public Function buscaFichero(ByVal oArchi3D As funGene.clsArchivo) As Boolean
    ' Static local: it keeps the folder of the last successful open between calls on this instance
    ' and is used as the next starting folder.
    Static miCarpeta As String = ""
    Dim oArchi As New funGene.clsArchivo(oArchi3D.PathBarra & "*.g3d")
    Dim aArchi As ArrayList

    aArchi = funGene.buscaArchivo(True, "Fichero con la rejilla 3D...", miCarpeta, oArchi.Nombre, miExtension, Filtro, 1, False)
    ' Only the first entry of the returned list is used.
    oArchi = aArchi(0)
    If oArchi.NombreCompleto <> "" And oArchi.ExtensionArchivo.ToLower = miExtension Then
      If abreFichero(oArchi) Then
        miCarpeta = oArchivo.PathArchivo
        Return True
      End If
    End If
    Return False
  End Function

  Public Function escribeFichero(ByVal oArchi3D As funGene.clsArchivo, ByVal esaMalla As clsMallaByte, ByVal misRaster As ArrayList) As Boolean
    '
    ' Escribe el fichero 3d binario 
    '
    Dim ficheroNDX As System.IO.FileStream = Nothing
    Dim ficheroG3D As System.IO.FileStream = Nothing
    Dim oArchi As funGene.clsArchivo
    Dim jj, jjj, nOffset, ii As Integer
    Dim nCantScard As Integer
    Dim nVersion As Byte
    Dim zfondo As Short
    Dim xmin, ymin, xmax, ymax As Single
    Dim nHusoUTM As Byte
    Dim nPasoX As Integer
    Dim mArom As ArrayList
    Dim x, y As Double

    escribeFichero = False

    ' Asks for the output file; nothing is written unless the name ends in .g3d.
    oArchi = funGene.buscaArchivo(False, oArchi3D, "Fichero para salida de resultados de la rejilla 3D...", Filtro, 1, False)(0)

    If oArchi.NombreCompleto <> "" And oArchi.ExtensionArchivo.ToLower = miExtension Then

      Try
        ' Primer fichero 
        '
        ficheroNDX = System.IO.File.OpenWrite(oArchi.PathBarra & oArchi.NombreArchivo & ".ndx")
        ' Escribe los datos generales de cabecera
        nVersion = 1
        ' Only the first byte of the Short is written, so the version occupies one byte, matching
        ' the single byte leeCabeceraNDX reads.
        ficheroNDX.Write(BitConverter.GetBytes(CShort(nVersion)), 0, 1)
        xmin = esaMalla.xMin
        ' The order xmin, xmax, ymin, ymax must match the read order in leeCabeceraNDX.
        ficheroNDX.Write(BitConverter.GetBytes(xmin), 0, 4)
        xmax = esaMalla.xMax
        ficheroNDX.Write(BitConverter.GetBytes(xmax), 0, 4)
        ymin = esaMalla.yMin
        ficheroNDX.Write(BitConverter.GetBytes(ymin), 0, 4)
        ymax = esaMalla.yMax
        ficheroNDX.Write(BitConverter.GetBytes(ymax), 0, 4)
        nHusoUTM = esaMalla.HusoUTM
        ficheroNDX.Write(BitConverter.GetBytes(CShort(nHusoUTM)), 0, 1)
        nPasoX = CShort(esaMalla.PasoMallaX)
        ' Two bytes of the Integer are written; leeCabeceraNDX reads them back with ToInt16, so
        ' steps must fit in a Short.
        ficheroNDX.Write(BitConverter.GetBytes(nPasoX), 0, 2)
        zfondo = -9999
        ' Written as the null value; leeCabeceraNDX loads it into ValorNulo.
        ficheroNDX.Write(BitConverter.GetBytes(zfondo), 0, 2)

        ' Segundo fichero
        ficheroG3D = System.IO.File.OpenWrite(oArchi.NombreCompleto)
        nOffset = 0
        ' Cells are written row by row from 1 to Filas, then column by column, which is the order
        ' that leeSondeoG3D uses to compute the index position.
        For ii = 1 To esaMalla.Filas
          y = esaMalla.Y_UTM(ii)
          For jj = 1 To esaMalla.Colus
            x = esaMalla.X_UTM(jj)
            mArom = dameMurosOrdenados(misRaster, x, y)
            ' Byte length of this cell's block: 6 bytes per pair. For example, three layers give
            ' 18, so the next cell's offset is 18 bytes later.
            nCantScard = mArom.Count * 6  ' 1 PASSO+CARD-SHORT (2 b,CANTIDAD EN MARCADORES) + MARCADORES (4 bytes)
            ' Each index entry is the cell's start offset in the .g3d file (4 bytes) followed by
            ' its byte length (2 bytes).
            ficheroNDX.Write(BitConverter.GetBytes(nOffset), 0, 4)
            ficheroNDX.Write(BitConverter.GetBytes(CShort(nCantScard)), 0, 2)
            For jjj = 0 To mArom.Count - 1
              ' Each pair is written as a 2-byte thickness followed by a 4-byte value;
              ' leeSondeoG3D reads them back in the same layout.
              ficheroG3D.Write(BitConverter.GetBytes(CShort(CType(mArom.Item(jjj), Point).X)), 0, 2)
              ficheroG3D.Write(BitConverter.GetBytes(CType(mArom.Item(jjj), Point).Y), 0, 4)
            Next jjj
            nOffset += nCantScard
          Next jj
        Next ii

        ficheroNDX.Close()
        ficheroG3D.Close()

        ' Actualiza los datos generales
        oArchi.Nombre = oArchivo.Nombre
        oArchi.Descripcion = oArchivo.Descripcion
        oArchi.Filtro = oArchivo.Filtro
        ' After a successful write, this grid points to the new files.
        oArchi.Fecha = Now
        oArchivo = oArchi.clonaClase
        oArchivoNDX.NombreCompleto = oArchi.PathBarra & oArchi.NombreArchivo & ".ndx"

        escribeFichero = True

      Catch Err As Exception
        ' On any failure, the error is shown and the result stays False; Finally closes whichever
        ' streams were opened.
        MsgBox(Err.Message, MsgBoxStyle.Critical, "La escritura binaria de " & oArchi.NombreArchivo & " no se ha podido realizar.")
      Finally
        If ficheroNDX IsNot Nothing Then ficheroNDX.Close()
        If ficheroG3D IsNot Nothing Then ficheroG3D.Close()
      End Try

    End If


  End Function

  ''' <summary>
  ''' The thickness is taken from each raster's name through Val, and the value is read at the cell
  ''' that contains (nXx, nYy). Rasters whose thickness is not positive or whose value is -9999 are
  ''' skipped. For example, rasters named "3" with value 120 and "5" with value 80 give
  ''' (5,80),(3,120).
  ''' </summary>
  Private Function dameMurosOrdenados(ByVal misRaster As ArrayList, ByVal nXx As Double, ByVal nYy As Double) As ArrayList
    ' Recoge de los raster los espesores de los rasters con sus cotas
    ' Los ordena y lós devuelve.
    Dim misRasters As clsMallaPoly
    Dim ii, jj, nE, nC As Integer
    Dim misMuros As New ArrayList
    Dim misMurosOrdenados As ArrayList
    ' Los recoge y los ordena
    For Each misRasters In misRaster
      ii = misRasters.numColu(nXx)
      jj = misRasters.numFila(nYy)
      nE = Val(misRasters.Nombre) ' Espesor
      nC = misRasters.valor(jj, ii)
      ' Integer truncation applies: Val("2.7") stored in nE becomes 3 by VB rounding, and a name
      ' that is not numeric gives 0 and is skipped.
      If nE > 0 AndAlso nC <> -9999 Then misMuros.Add(New Point(nE, nC))
    Next
    ' LINQ Order By is stable, so pairs with equal values keep the raster list order.
    Dim consulta = From murosC In misMuros _
                   Order By CType(murosC, Point).Y

    misMurosOrdenados = New ArrayList
    For Each oMuro As Point In consulta
      misMurosOrdenados.Add(oMuro)
    Next

    Return misMurosOrdenados
  End Function

  Private Function leeCabeceraNDX(ByVal oArchi3Dndx As funGene.clsArchivo) As Boolean
    Dim xmin, ymin, xmax, ymax As Single
    Dim ficheroNDX As System.IO.FileStream
    Dim byteArray(100) As Byte
    Dim nVersion As Byte

    leeCabeceraNDX = False

    If oArchi3Dndx.NombreCompleto <> "" AndAlso oArchi3Dndx.ExtensionArchivo.ToLower = "ndx" Then
      ' Es un formato de archivo mío
      If funGene.buscaDir(oArchi3Dndx.NombreCompleto, FileAttribute.Normal) <> "" Then
        Try
          ' Fields are read in the order escribeFichero writes them; the version byte is read but
          ' not otherwise used.
          ficheroNDX = System.IO.File.Open(oArchi3Dndx.NombreCompleto, System.IO.FileMode.Open)
          ficheroNDX.Read(byteArray, 0, 1)
          nVersion = byteArray(0)
          ficheroNDX.Read(byteArray, 0, 4)
          xmin = BitConverter.ToSingle(byteArray, 0)
          ficheroNDX.Read(byteArray, 0, 4)
          xmax = BitConverter.ToSingle(byteArray, 0)
          ficheroNDX.Read(byteArray, 0, 4)
          ymin = BitConverter.ToSingle(byteArray, 0)
          ficheroNDX.Read(byteArray, 0, 4)
          ymax = BitConverter.ToSingle(byteArray, 0)
          ficheroNDX.Read(byteArray, 0, 1)
          HusoUTM = byteArray(0)
          ficheroNDX.Read(byteArray, 0, 2)
          PasoMallaX = BitConverter.ToInt16(byteArray, 0)
          ' The file stores a single step, so both axes get the same step.
          PasoMallaY = PasoMallaX
          ficheroNDX.Read(byteArray, 0, 2)
          ValorNulo = BitConverter.ToInt16(byteArray, 0)
          ficheroNDX.Close()

          ' Any exception reaches the empty Catch, and the result stays False.
          actualizalimites(xmin, ymin, xmax, ymax)
          offsetCabecera = 22
          Return True

        Catch Ex As Exception
        End Try
      End If
    End If

  End Function

  Public Function leeSondeoG3D(ByVal nFila As Integer, ByVal nColu As Integer) As ArrayList
    Dim ficheroG3D As System.IO.FileStream = Nothing
    Dim byteArray(100) As Byte
    Dim nCrom, nOffset As Integer
    Dim zCrom, nCantidad, jjj As Integer
    Dim esaLista As New ArrayList

    If bAbierto Then
      Try
        ' Index entry position: header plus 6 bytes per cell, in row-major order. For example,
        ' with Colus = 10, cell (fila 2, colu 3) is at 22 + (2 + 1*10)*6 = 94.
        nOffset = offsetCabecera + ((nColu - 1) + (nFila - 1) * Colus) * 6
        ficheroG3D = System.IO.File.Open(oArchivoNDX.NombreCompleto, System.IO.FileMode.Open)
        ficheroG3D.Seek(nOffset, System.IO.SeekOrigin.Begin)
        ficheroG3D.Read(byteArray, 0, 4)
        nCrom = BitConverter.ToInt32(byteArray, 0)
        ficheroG3D.Read(byteArray, 0, 2)
        nCantidad = BitConverter.ToInt16(byteArray, 0)
        ficheroG3D.Close()

        ficheroG3D = System.IO.File.Open(oArchivo.NombreCompleto, System.IO.FileMode.Open)
        ficheroG3D.Seek(nCrom, System.IO.SeekOrigin.Begin)

        ' nCantidad is a byte length, so dividing by 6 gives the number of pairs; a cell with no
        ' layers gives zero iterations and an empty list.
        For jjj = 1 To nCantidad / 6
          ficheroG3D.Read(byteArray, 0, 2)
          zCrom = BitConverter.ToInt16(byteArray, 0)
          ficheroG3D.Read(byteArray, 0, 4)
          nCrom = BitConverter.ToInt32(byteArray, 0)
          ' Points come back as (thickness, value), in ascending value order as written.
          esaLista.Add(New Point(zCrom, nCrom))
        Next
        ficheroG3D.Close()

      Catch ex As Exception
      Finally
        If ficheroG3D IsNot Nothing Then ficheroG3D.Close()
      End Try
    End If

    ' Returns an empty list when the grid is not open or when any read fails.
    Return esaLista

  End Function

  Public Function guardar() As Boolean Implements funGene.funDeclara.IConArchivo.guardar

  End Function

  Public Function sePuedeCerrar() As Boolean Implements funGene.funDeclara.IConArchivo.sePuedeCerrar

  End Function

    Public Overrides Function numerosColores(ByVal lAlgo As Boolean) As Integer
        ' lAlgo adds one extra entry, as in clsMallaNumerica.
        numerosColores = 256
        If lAlgo Then numerosColores = numerosColores + 1
    End Function

    Public Overrides Function ImagenColores(Optional ByVal lValNul As Boolean = False) As System.Drawing.Imaging.ColorPalette
        ' No palette of its own; callers must handle a missing palette, as with clsMallaNumerica.
        Return Nothing
    End Function

End Class
