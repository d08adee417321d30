' Holds an X/Y data series in two parallel 1-based Single arrays, with running minimum and maximum
' for each axis, on top of the clsSerieDatos base. Every load path (insertarDatosVector overloads)
' resets the arrays and bounds, then feeds each point through insertarDatos, which is the only
' place that grows the arrays and widens the bounds. Index 0 of both arrays is a placeholder, so
' numDatos is both the point count and the last valid index. Disk persistence only stores the
' series name as one text line; the points themselves are not written or read.
Imports System.IO

Imports funGene
Imports funGene.funMates
Imports funGene.funDeclara
Imports funGene.funExtensiones
Imports funGene.funGene

Imports braraZo.funVarios

<Serializable()> _
Public Class clsSerieDatosXY
    Inherits clsSerieDatos

    ''' <summary>
    ''' Parallel arrays: serieX(i) and serieY(i) form point i for i = 1..numDatos; slot 0 is
    ''' allocated but never filled by insertarDatos.
    ''' </summary>
    Private serieX() As Single, serieY() As Single
    ''' <summary>
    ''' Bounds start at Single.MaxValue/Single.MinValue so the first fMin/fMax call adopts the first
    ''' value; an empty series therefore reports min &gt; max.
    ''' </summary>
    Private nXmin As Single, nXmax As Single, nYmin As Single, nYmax As Single

    ReadOnly Property X_min() As Single
        Get
            Return nXmin
        End Get
    End Property
    ReadOnly Property X_max() As Single
        Get
            Return nXmax
        End Get
    End Property
    ReadOnly Property Y_min() As Single
        Get
            Return nYmin
        End Get
    End Property
    ReadOnly Property Y_max() As Single
        Get
            Return nYmax
        End Get
    End Property

#Region " ******* CONSTRUCTOR DE LA CLASE *******"

    Public Sub New()
        MyBase.New(APLI_TRASERO_NUEVASERIEXY, Tipo_Serie.XY)
        iniciaClase()
    End Sub

    ''' <summary>
    ''' Me.New() initializes first; if ficheroLee does not return 2, everything it may have set is
    ''' reset to a fresh empty series.
    ''' </summary>
    Public Sub New(ByVal oArchivo As clsArchivo)
        Me.New()
        Dim nOK As Byte = ficheroLee(oArchivo)
        If nOK <> 2 Then iniciaClase()
    End Sub

    ''' <summary>
    ''' Without bClonaDatos, this object keeps its own arrays and counts while taking the source's
    ''' bounds, so the bounds may not match the held points.
    ''' </summary>
    Public Overloads Sub copiaClase(ByVal oClaseOri As clsSerieDatosXY, ByVal bClonaDatos As Boolean)
        Dim nPos As Integer

        'Copia las propiedades de la clase padre
        Call copiaClase(oClaseOri)

        'Copia las propiedades de la clase hija
        nXmin = oClaseOri.nXmin : nXmax = oClaseOri.nXmax
        nYmin = oClaseOri.nYmin : nYmax = oClaseOri.nYmax

        'Clona la serie de datos
        If bClonaDatos Then
            ' Copies indices 0..numDatos, so the placeholder slot is copied too and the arrays end
            ' up sized like the source's.
            ReDim serieX(oClaseOri.numDatos), serieY(oClaseOri.numDatos)
            For nPos = 0 To oClaseOri.numDatos
                serieX(nPos) = oClaseOri.serieX(nPos)
                serieY(nPos) = oClaseOri.serieY(nPos)
            Next nPos
            numDatos = oClaseOri.numDatos
            numDatosOK = oClaseOri.numDatosOK
        End If
    End Sub

    Protected Sub iniciaClase()
        MyBase.iniciaClase()
        Me.Nombre = APLI_TRASERO_NUEVASERIEXY
        Me.Descripcion = APLI_TRASERO_SERIEXY
        Me.TipoSerie = Tipo_Serie.XY

        ReDim serieX(0), serieY(0)
        numDatos = 0 : numDatosOK = 0
        ' Single.MinValue is the most negative Single, not the smallest positive one, so it is a
        ' valid starting maximum.
        nXmin = Single.MaxValue : nXmax = Single.MinValue
        nYmin = Single.MaxValue : nYmax = Single.MinValue
    End Sub

#End Region

#Region " ******* PROPIEDADES, METODOS Y FUNCIONES DE ARCHIVOS *******"

    Overloads Shared Operator =(ByVal serie1 As clsSerieDatosXY, _
                             ByVal serie2 As clsSerieDatosXY) As Boolean
        ' Only the base properties and the four bounds are compared; two series with different
        ' points but equal bounds compare equal. And (not AndAlso) evaluates every term.
        Return CType(serie1, clsSerieDatos) = CType(serie2, clsSerieDatos) _
             And serie1.X_min = serie2.X_min _
             And serie1.X_max = serie2.X_max _
             And serie1.Y_min = serie2.Y_min _
             And serie1.Y_max = serie2.Y_max
    End Operator

    Overloads Shared Operator <>(ByVal serie1 As clsSerieDatosXY, _
                                 ByVal serie2 As clsSerieDatosXY) As Boolean
        Return Not (serie1 = serie2)
    End Operator

    Public Overrides Function ficheroEscribe(ByVal eseArchivo As clsArchivo) As Boolean
        Dim oEscribir As IO.StreamWriter = Nothing
        Dim cCursor As Cursor = Cursor.Current
        ficheroEscribe = False
        Cursor.Current = Cursors.WaitCursor
        On Error GoTo VBExit

        ' Paths longer than 259 characters are rejected; the function stays False, so the failure
        ' message at VBExit is also shown after this error box.
        If eseArchivo.NombreCompleto.Length > 259 Then
            MessageBox.Show(ToUpperFirst(APLI_GENE_ITEM_ERROR) & _
                            ". " & eseArchivo.NombreCompleto & " " & _
                            APLI_GENE_AVISO15.ToLower, APLI_GENE_AVISO33, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)

        Else
            'Compruebo si el archivo existe para borrarlo y crearlo de nuevo
            If buscaDir(eseArchivo.NombreCompleto, FileAttribute.Normal) <> "" Then Kill(eseArchivo.NombreCompleto)

            'Apertura del archivo para escribir
            oEscribir = New IO.StreamWriter(eseArchivo.NombreCompleto, False, System.Text.Encoding.Default)

            ' Only the name is written; the file has a single line.
            oEscribir.WriteLine(Me.Nombre)
            oEscribir.Close()
            oEscribir.Dispose()

            'Actualiza las propiedades del arhivo asociadas a la serie
            eseArchivo.Nombre = Me.Nombre
            eseArchivo.Descripcion = Me.Descripcion
            eseArchivo.Filtro = Me.Filtro
            eseArchivo.Fecha = Now

            ' A clone is stored, so later changes to eseArchivo by the caller do not affect this
            ' series.
            Me.Archivo = eseArchivo.clonaClase()
            Me.HayCambios = False
            ficheroEscribe = True
        End If

VBExit: If Not ficheroEscribe Then cierraSinError(oEscribir)
        If Not ficheroEscribe Then MsgBox(APLI_GENE_AVISO32 & " " & _
            eseArchivo.NombreArchivo() & ".", MsgBoxStyle.Exclamation, _
            APLI_GENE_AVISO33)
        Cursor.Current = cCursor
        Exit Function
    End Function

    Public Overrides Function ficheroLee(ByVal eseArchivo As clsArchivo) As Byte
        Dim sLeer As IO.StreamReader = Nothing
        Dim sAuxi As String, cCursor As Cursor = Cursor.Current
        ficheroLee = 1
        Cursor.Current = Cursors.WaitCursor
        On Error GoTo VBExit
        ' The filter is set before fExisteArchi, whose result (2 here meaning the file can be
        ' read) becomes the return value.
        eseArchivo.Filtro = APLI_TRASERO_FILTROARCHI
        ficheroLee = fExisteArchi(eseArchivo, "")

        If ficheroLee = 2 Then
            'Apertura del archivo para leer
            sLeer = New IO.StreamReader(eseArchivo.NombreCompleto, System.Text.Encoding.GetEncoding(1252), False)
            ' On an empty file ReadLine returns Nothing and the Trim call raises an error, which
            ' jumps to VBExit and turns the result into 1.
            sAuxi = sLeer.ReadLine()
            sLeer.Close()
            ' A blank first line still returns 2 but leaves the series and eseArchivo unchanged.
            If sAuxi.Trim.Length > 0 Then
                ' Nombre is replaced by the line read, then the file object takes the name,
                ' description, filter and date of the series.
                Me.Nombre = sAuxi
                Me.Fecha = dameLaFecha(eseArchivo.NombreCompleto)
                eseArchivo.Nombre = Me.Nombre
                eseArchivo.Descripcion = Me.Descripcion
                eseArchivo.Filtro = Me.Filtro
                eseArchivo.Fecha = Me.Fecha
                ' Unlike ficheroEscribe, the same file object is stored, not a clone.
                Me.Archivo = eseArchivo
                HayCambios = False
            End If
        End If

' Any runtime error forces result 1 and closes the reader; any result other than 2 then shows the
' read-failure message.
VBExit: If Err.Number <> 0 Then ficheroLee = 1 : cierraSinError(sLeer)
        If ficheroLee <> 2 Then MsgBox(APLI_GENE_AVISO31 & " " & _
            eseArchivo.NombreArchivo() & ".", MsgBoxStyle.Exclamation, _
            APLI_GENE_AVISO34)
        Cursor.Current = cCursor
        Exit Function
    End Function

    Public Overrides Function guardar() As Boolean

    End Function

#End Region

#Region " ******* PROPIEDADES, METODOS Y FUNCIONES DE DATOS *******"

    Public Function insertarDatos(ByVal valorX As Single, ByVal valorY As Single, _
                                  Optional ByVal bConNulos As Boolean = False) As Boolean
        insertarDatos = False
        ' A null X is always rejected; a null Y is accepted only with bConNulos.
        If valorX = VALOR_NULO Or (valorY = VALOR_NULO And Not bConNulos) Then Exit Function

        ' Accepted null-Y points still increment numDatosOK as well as numDatos.
        numDatosOK += 1 : numDatos += 1
        ' Arrays grow by one element per call, so loading n points reallocates n times.
        ReDim Preserve serieX(numDatos), serieY(numDatos)
        serieX(numDatos) = valorX : serieY(numDatos) = valorY
        nXmin = fMin(nXmin, valorX) : nXmax = fMax(nXmax, valorX)
        ' Both statements after Then are conditional: a null Y never widens the Y bounds.
        If valorY <> VALOR_NULO Then nYmin = fMin(nYmin, valorY) : nYmax = fMax(nYmax, valorY)

        insertarDatos = True
    End Function

    Public Function insertarDatosVector(ByVal AuxX() As Single, ByVal AuxY() As Single, _
                                        Optional ByVal nIni As Integer = -1, Optional ByVal nFin As Integer = -1, _
                                        Optional ByVal bConNulos As Boolean = False) As Boolean
        Dim i As Integer, valorX As Single, valorY As Single
        ' An AuxX with upper bound 0 is treated as absent, and X becomes the index i. For example,
        ' AuxX(0) with AuxY(0..3) gives points (1,y1),(2,y2),(3,y3).
        Dim bEsElemX As Boolean = AuxX.GetUpperBound(0) > 0

        ' -1 means the default start 1; any value is clamped to 0..upper bound. With AuxY(0..5):
        ' nIni -1 → 1, nIni 9 → 5, nFin -1 → 5. An explicit 0 includes slot 0.
        nIni = IIf(nIni = -1, 1, nIni) : nIni = fMax(0, fMin(nIni, AuxY.GetUpperBound(0)))
        nFin = IIf(nFin = -1, AuxY.GetUpperBound(0), nFin) : nFin = fMax(0, fMin(nFin, AuxY.GetUpperBound(0)))
        ReDim serieX(0), serieY(0)
        numDatos = 0 : numDatosOK = 0
        nXmin = Single.MaxValue : nXmax = Single.MinValue
        nYmin = Single.MaxValue : nYmax = Single.MinValue

        For i = nIni To nFin
            If bEsElemX Then valorX = AuxX(i) Else valorX = i
            valorY = AuxY(i)
            ' The result of insertarDatos is ignored, so rejected points are skipped silently and
            ' the function still returns True.
            insertarDatos(valorX, valorY, bConNulos)
        Next i

        Return True
    End Function

    Public Function insertarDatosVector(ByVal Aux(,) As Single, _
                                        Optional ByVal nIni As Integer = -1, Optional ByVal nFin As Integer = -1, _
                                        Optional ByVal bConNulos As Boolean = False) As Boolean
        Dim i As Integer, valorX As Single, valorY As Single
        ' Row 0 must hold X and row 1 Y; any other first-dimension size returns False without
        ' touching the current series.
        If Aux.GetUpperBound(0) <> 1 Then Exit Function

        nIni = IIf(nIni = -1, 1, nIni) : nIni = fMax(0, fMin(nIni, Aux.GetUpperBound(1)))
        nFin = IIf(nFin = -1, Aux.GetUpperBound(1), nFin) : nFin = fMax(0, fMin(nFin, Aux.GetUpperBound(1)))
        ReDim serieX(0), serieY(0)
        numDatos = 0 : numDatosOK = 0
        nXmin = Single.MaxValue : nXmax = Single.MinValue
        nYmin = Single.MaxValue : nYmax = Single.MinValue

        For i = nIni To nFin
            valorX = Aux(0, i) : valorY = Aux(1, i)
            insertarDatos(valorX, valorY, bConNulos)
        Next i

        Return True
    End Function

    Public Function insertarDatosVector(ByVal Aux() As PointF, _
                                        Optional ByVal nIni As Integer = -1, Optional ByVal nFin As Integer = -1, _
                                        Optional ByVal bConNulos As Boolean = False) As Boolean
        Dim i As Integer, valorX As Single, valorY As Single

        nIni = IIf(nIni = -1, 1, nIni) : nIni = fMax(0, fMin(nIni, Aux.GetUpperBound(0)))
        nFin = IIf(nFin = -1, Aux.GetUpperBound(0), nFin) : nFin = fMax(0, fMin(nFin, Aux.GetUpperBound(0)))
        ReDim serieX(0), serieY(0)
        numDatos = 0 : numDatosOK = 0
        nXmin = Single.MaxValue : nXmax = Single.MinValue
        nYmin = Single.MaxValue : nYmax = Single.MinValue

        For i = nIni To nFin
            valorX = Aux(i).X : valorY = Aux(i).Y
            insertarDatos(valorX, valorY, bConNulos)
        Next i

        Return True
    End Function

    Public Overrides Function limpiarDatos() As Boolean
        ReDim serieX(0), serieY(0)
        numDatos = 0 : numDatosOK = 0
        nXmin = Single.MaxValue : nXmax = Single.MinValue
        nYmin = Single.MaxValue : nYmax = Single.MinValue
        Return True
    End Function

    Public Overloads Function obtenerDatosVector() As Single(,)
        Dim i As Integer
        ' Column 0 of the result is left at 0; points occupy columns 1..numDatos, matching the 2D
        ' layout that insertarDatosVector reads.
        Dim Aux(1, numDatos) As Single

        For i = 1 To numDatos
            Aux(0, i) = serieX(i) : Aux(1, i) = serieY(i)
        Next i

        obtenerDatosVector = Aux
    End Function

    Public Overrides Function obtenerDatosVector(ByRef serX() As Single, ByRef serY() As Single) As Integer
        Dim i As Integer
        ' The caller's arrays are replaced with new ones of size numDatos + 1, and the returned
        ' count is also the last valid index.
        ReDim serX(numDatos), serY(numDatos)

        For i = 1 To numDatos
            serX(i) = serieX(i) : serY(i) = serieY(i)
        Next i

        Return numDatos
    End Function

    Public Overrides Function sePuedeCerrar() As Boolean
        ' The series may be closed only when no unsaved changes are flagged.
        Return Not HayCambios
    End Function

    Public Function valor(ByVal nNn As Integer) As PointF
        ' Positions outside what InterCerrado accepts for 1..numDatos, including the placeholder
        ' 0, yield PointF.Empty (0,0), which cannot be told apart from a stored point (0,0).
        If InterCerrado(1, nNn, numDatos) Then
            Return New PointF(serieX(nNn), serieY(nNn))
        Else
            Return PointF.Empty
        End If
    End Function

#End Region

End Class
