' Holds a series of X/Y points in two parallel Single arrays indexed from 1, with slot 0 unused,
' and tracks the running minimum and maximum of each axis. insertarDatos is the only path that
' appends a point and updates the count and extremes. The insertarDatosVector overloads reset the
' series and then pass each selected element through insertarDatos, and the obtenerDatosVector
' overloads copy points back out in the same 1-based layout. ficheroLee and ficheroEscribe store
' only the series name, as the first line of a text file, and update the linked clsArchivo and the
' HayCambios flag.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Windows.Forms

Imports funGene
Imports funGene.funGene
Imports braraZo.funVarios
Imports funGene.funMates
Imports funGene.funDeclara
Imports funGene.funExtensiones

<Serializable()> Public Class clsSerieDatosXY
    Inherits clsSerieDatos

#Region "Campos Privados"

    ''' <summary>
    ''' The upper bound of both arrays equals numDatos, and element 0 is never filled by
    ''' insertarDatos.
    ''' </summary>
    Private serieX() As Single
    Private serieY() As Single

    ''' <summary>
    ''' After a reset the minimums hold Single.MaxValue and the maximums hold Single.MinValue, so an
    ''' empty series reports X_min greater than X_max, and the first accepted point sets all four
    ''' values.
    ''' </summary>
    Private nXmin As Single
    Private nXmax As Single
    Private nYmin As Single
    Private nYmax As Single

#End Region

#Region "Propiedades"

    Public ReadOnly Property X_min() As Single
        Get
            X_min = nXmin
        End Get
    End Property

    Public ReadOnly Property X_max() As Single
        Get
            X_max = nXmax
        End Get
    End Property

    Public ReadOnly Property Y_min() As Single
        Get
            Y_min = nYmin
        End Get
    End Property

    Public ReadOnly Property Y_max() As Single
        Get
            Y_max = nYmax
        End Get
    End Property
#End Region

#Region "Métodos Públicos"

    Public Sub New()
        MyBase.New(APLI_TRASERO_NUEVASERIEXY, Tipo_Serie.XY)
        Call iniciaClase()
    End Sub


    Public Sub New(ByVal oArchivo As clsArchivo)
        ' Me.New() resets the series first. Any result from ficheroLee other than 2 triggers a
        ' second reset, so a partly applied read is discarded.
        Me.New()
        Dim nResultado As Byte = ficheroLee(oArchivo)
        If nResultado <> 2 Then Call iniciaClase()
    End Sub

    Public Overloads Sub copiaClase(ByVal oClaseOri As clsSerieDatosXY, ByVal bClonaDatos As Boolean)
        Dim nCountI As Integer
        Dim nCountE As Integer = oClaseOri.numDatos

        ' The base overload copies the inherited fields; the arrays and extremes are private to
        ' this class and are copied by hand below.
        Call copiaClase(oClaseOri)

        'Como los datos están en arrays, no vale con la instrucción del .net
        nXmin = oClaseOri.nXmin
        nXmax = oClaseOri.nXmax
        nYmin = oClaseOri.nYmin
        nYmax = oClaseOri.nYmax

        ' Without bClonaDatos only the extremes are copied; the arrays, numDatos and numDatosOK
        ' keep their current values.
        If bClonaDatos Then
            ' Sized from the source count (numDatos 5 gives bounds 0..5), and the loop also copies
            ' slot 0, so the layout matches the source.
            ReDim serieX(nCountE)
            ReDim serieY(nCountE)
            For nCountI = 0 To nCountE
                serieX(nCountI) = oClaseOri.serieX(nCountI)
                serieY(nCountI) = oClaseOri.serieY(nCountI)
            Next

            numDatos = oClaseOri.numDatos
            numDatosOK = oClaseOri.numDatosOK

        End If

    End Sub


#End Region

#Region "Métodos Ocultos"

    ''' <summary>
    ''' Shadows hides the base iniciaClase rather than overriding it. It calls the base reset first
    ''' and then restores the XY name, description and type and empties the points.
    ''' </summary>
    Protected Shadows Sub iniciaClase()

        MyBase.iniciaClase()

        Nombre = APLI_TRASERO_NUEVASERIEXY
        Descripcion = APLI_TRASERO_SERIEXY
        TipoSerie = Tipo_Serie.XY

        ReDim serieX(0)
        ReDim serieY(0)
        numDatos = 0
        numDatosOK = 0

        nXmin = Single.MaxValue
        nXmax = Single.MinValue
        nYmin = Single.MaxValue
        nYmax = Single.MinValue
    End Sub

    Public Overloads Shared Operator =(ByVal serie1 As clsSerieDatosXY, ByVal serie2 As clsSerieDatosXY) As Boolean

        ' Point values are not compared, so two series with equal base fields and extremes compare
        ' equal even if their points differ. And evaluates every operand, so neither side may be
        ' Nothing.
        Return CType(serie1, clsSerieDatos) = CType(serie2, clsSerieDatos) And
               serie1.X_min = serie2.X_min And serie1.X_max = serie2.X_max And
                serie1.Y_min = serie2.Y_min And serie1.Y_max = serie2.Y_max


    End Operator


    Public Overloads Shared Operator <>(ByVal serie1 As clsSerieDatosXY, ByVal serie2 As clsSerieDatosXY) As Boolean
        Return Not serie1 = serie2
    End Operator

    Overrides Function ficheroEscribe(ByVal eseArchivo As clsArchivo) As Boolean

        ' -------------------------------------------------------------------
        ' Graba en ruta indicada.
        ' -------------------------------------------------------------------
        Dim nResultado As Boolean
        Dim Escribe As StreamWriter
        Dim oCursor As Cursor = Cursor.Current

        nResultado = False
        Cursor.Current = Cursors.WaitCursor
        On Error GoTo ErrTrataFiche

        ' Paths over 259 characters get an error box, and because nResultado stays False the
        ' general failure message below appears as well.
        If eseArchivo.NombreCompleto.Length > 259 Then
            Call MessageBox.Show(APLI_GENE_ITEM_ERROR.ToUpperFirst() & ". " & eseArchivo.NombreCompleto & " " & APLI_GENE_AVISO15.ToLower(), APLI_GENE_AVISO33, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else

            If buscaDir(eseArchivo.NombreCompleto, FileAttribute.Normal) <> "" Then Kill(eseArchivo.NombreCompleto)

            Escribe = New StreamWriter(eseArchivo.NombreCompleto, False, System.Text.Encoding.Default)

            ' Only the name is written; ficheroLee reads this single line back.
            Escribe.WriteLine(Nombre)

            Escribe.Close()
            Escribe.Dispose()

            eseArchivo.Nombre = Nombre
            eseArchivo.Descripcion = Descripcion
            eseArchivo.Filtro = Filtro
            eseArchivo.Fecha = Now()

            ' A clone is stored, so later changes the caller makes to eseArchivo do not alter the
            ' series' own file record.
            Me.Archivo = eseArchivo.clonaClase
            HayCambios = False

            nResultado = True

        End If

        If Not nResultado Then MsgBox(APLI_GENE_AVISO32 & " " & _
                eseArchivo.NombreArchivo() & ".", MsgBoxStyle.Exclamation, APLI_GENE_AVISO33)

        Cursor.Current = oCursor

        Return nResultado

ErrTrataFiche:
        ' Runtime errors land here; the writer is disposed without raising, and whatever
        ' nResultado held at the failure is returned.
        Call cierraSinError(Escribe)
        If Not nResultado Then MsgBox(APLI_GENE_AVISO32 & " " & _
                eseArchivo.NombreArchivo() & ".", MsgBoxStyle.Exclamation, APLI_GENE_AVISO33)
        Cursor.Current = oCursor
        Return nResultado


    End Function

    Overrides Function ficheroLee(ByVal eseArchivo As clsArchivo) As Byte

        Dim sCadena As String = ""
        Dim Lee As StreamReader
        Dim oCursor As Cursor = Cursor.Current
        Dim nResultado As Byte
        Dim sAux As String

        nResultado = 1
        Cursor.Current = Cursors.WaitCursor
        On Error GoTo ErrTrataFich

        eseArchivo.Filtro = APLI_TRASERO_FILTROARCHI
        ' Only the value 2 leads to reading; any other value is returned unchanged after the
        ' warning below.
        nResultado = fExisteArchi(eseArchivo, "")

        If nResultado = 2 Then
            Lee = New StreamReader(eseArchivo.NombreCompleto, System.Text.Encoding.GetEncoding(1252), False)

            'No Hace falta pasar a utf-8
            sAux = Lee.ReadLine()
            Lee.Close()

            ' A blank first line leaves the series untouched but still returns 2. An empty file
            ' makes ReadLine return Nothing, so Trim raises and the handler returns 1.
            If sAux.Trim.Length > 0 Then

                ' eseArchivo receives the metadata before Nombre is overwritten, so it carries the
                ' old name and description. It is stored by reference here, unlike the clone
                ' stored by ficheroEscribe.
                eseArchivo.Nombre = Nombre
                eseArchivo.Descripcion = Descripcion
                eseArchivo.Filtro = Filtro
                eseArchivo.Fecha = Fecha
                Archivo = eseArchivo

                Nombre = sAux
                Fecha = funGene.dameLaFecha(eseArchivo.NombreCompleto)
                HayCambios = False
            End If

        End If

        If nResultado <> 2 Then MsgBox(APLI_GENE_AVISO31 & " " & _
                eseArchivo.NombreArchivo() & ".", MsgBoxStyle.Exclamation, APLI_GENE_AVISO34)

        Cursor.Current = oCursor

        Return nResultado

ErrTrataFich:
        Call cierraSinError(Lee)
        ' A failure after the existence check would otherwise return 2, which the constructor
        ' treats as success.
        If nResultado = 2 Then nResultado = 1
        If nResultado <> 2 Then MsgBox(APLI_GENE_AVISO31 & " " & _
                    eseArchivo.NombreArchivo() & ".", MsgBoxStyle.Exclamation, APLI_GENE_AVISO34)

        Cursor.Current = oCursor
        Return nResultado

    End Function

    ''' <summary>
    ''' The error handlers may run before the reader or writer exists, so Nothing is skipped and any
    ''' exception from Dispose is swallowed.
    ''' </summary>
    Private Shared Sub cierraSinError(ByVal oRecurso As IDisposable)
        If oRecurso Is Nothing Then Exit Sub
        Try
            oRecurso.Dispose()
        Catch
        End Try
    End Sub

    Public Overrides Function guardar() As Boolean

    End Function

    Public Function insertarDatos(ByVal valorX As Single, ByVal valorY As Single) As Boolean
        insertarDatos = False

        ' A pair where either coordinate equals -9999 is rejected; nothing changes and the
        ' function returns False.
        If Not valorX = -9999.0F And Not valorY = -9999.0F Then

            numDatosOK += 1
            numDatos += 1
            ' Both arrays grow by one slot per accepted point, so after n points their bounds are
            ' 0..n.
            ReDim Preserve serieX(numDatos)
            ReDim Preserve serieY(numDatos)
            serieX(numDatos) = valorX
            serieY(numDatos) = valorY

            nXmin = fMin(nXmin, valorX)
            nXmax = fMax(nXmax, valorX)
            nYmin = fMin(nYmin, valorY)
            nYmax = fMax(nYmax, valorY)

            insertarDatos = True

        End If
    End Function


    Public Function insertarDatosVector(ByVal AuxX() As Single, ByVal AuxY() As Single, Optional ByVal nIni As Integer = -1, Optional ByVal nFin As Integer = -1) As Boolean

        ' When AuxX has upper bound 0, the index becomes X. For example, AuxX(0) with AuxY bounds
        ' 0..3 and default limits gives the points (1,AuxY(1)), (2,AuxY(2)) and (3,AuxY(3)).
        Dim bSerX As Boolean = AuxX.GetUpperBound(0) > 0
        Dim nCount As Integer
        Dim valorX As Single
        Dim valorY As Single

        ' A value of -1 selects 1..upper bound of AuxY, which skips element 0 to match the 1-based
        ' layout. Explicit limits are bounded by 0 and that upper bound through fMax and fMin.
        ' When bSerX is True, AuxX must reach nFin.
        nIni = If(nIni = -1, 1, nIni)
        nIni = fMax(0, fMin(nIni, AuxY.GetUpperBound(0)))

        nFin = If(nFin = -1, AuxY.GetUpperBound(0), nFin)
        nFin = fMax(0, fMin(nFin, AuxY.GetUpperBound(0)))

        'Resetea la clase
        ReDim serieX(0)
        ReDim serieY(0)
        numDatos = 0
        numDatosOK = 0
        nXmin = Single.MaxValue
        nXmax = Single.MinValue
        nYmin = Single.MaxValue
        nYmax = Single.MinValue

        For nCount = nIni To nFin
            If bSerX Then
                valorX = AuxX(nCount)
            Else
                valorX = nCount
            End If

            valorY = AuxY(nCount)

            insertarDatos(valorX, valorY)
        Next

        ' The function always returns True, but rejected -9999 pairs are dropped, so numDatos can
        ' be less than nFin - nIni + 1.
        insertarDatosVector = True


    End Function

    Public Function insertarDatosVector(ByVal Aux(,) As Single, Optional ByVal nIni As Integer = -1, Optional ByVal nFin As Integer = -1) As Boolean

        Dim nCount As Integer
        Dim valorX As Single
        Dim valorY As Single

        ' Only a two-row matrix is accepted, with row 0 holding X and row 1 holding Y, the shape
        ' obtenerDatosVector() returns. Any other shape returns False and leaves the series
        ' unchanged.
        If Aux.GetUpperBound(0) = 1 Then

            nIni = If(nIni = -1, 1, nIni)
            nIni = fMax(0, fMin(nIni, Aux.GetUpperBound(1)))

            nFin = If(nFin = -1, Aux.GetUpperBound(1), nFin)
            nFin = fMax(0, fMin(nFin, Aux.GetUpperBound(1)))

            'Resetea la clase
            ReDim serieX(0)
            ReDim serieY(0)
            numDatos = 0
            numDatosOK = 0
            nXmin = Single.MaxValue
            nXmax = Single.MinValue
            nYmin = Single.MaxValue
            nYmax = Single.MinValue


            For nCount = nIni To nFin
                valorX = Aux(0, nCount)
                valorY = Aux(1, nCount)
                insertarDatos(valorX, valorY)
            Next

            Return True

        Else

            Return False

        End If


    End Function

    Public Function insertarDatosVector(ByVal Aux As System.Drawing.PointF(), Optional ByVal nIni As Integer = -1, Optional ByVal nFin As Integer = -1) As Boolean

        Dim nCount As Integer
        Dim valorX As Single
        Dim valorY As Single

        ' At least two elements are required, because element 0 is skipped by default; a
        ' one-element array returns False and leaves the series unchanged.
        If Aux.GetUpperBound(0) >= 1 Then

            nIni = If(nIni = -1, 1, nIni)
            nIni = fMax(0, fMin(nIni, Aux.GetUpperBound(0)))

            nFin = If(nFin = -1, Aux.GetUpperBound(0), nFin)
            nFin = fMax(0, fMin(nFin, Aux.GetUpperBound(0)))

            'Resetea la clase
            ReDim serieX(0)
            ReDim serieY(0)
            numDatos = 0
            numDatosOK = 0
            nXmin = Single.MaxValue
            nXmax = Single.MinValue
            nYmin = Single.MaxValue
            nYmax = Single.MinValue

            For nCount = nIni To nFin
                valorX = Aux(nCount).X
                valorY = Aux(nCount).Y
                insertarDatos(valorX, valorY)
            Next

            Return True

        Else

            Return False

        End If


    End Function


    ''' <summary>
    ''' Returns True once the series has been reset.
    ''' </summary>
    Public Overrides Function limpiarDatos() As Boolean
        'Redefinida

        'Resetea la clase
        ReDim serieX(0)
        ReDim serieY(0)
        ' Unlike iniciaClase, this reset keeps Nombre, Descripcion and TipoSerie.
        numDatos = 0
        numDatosOK = 0
        nXmin = Single.MaxValue
        nXmax = Single.MinValue
        nYmin = Single.MaxValue
        nYmax = Single.MinValue

        limpiarDatos = True

    End Function

    ''' <summary>
    ''' Devuelve una Matriz 2x(num de datos+1) para facilitar la interface
    ''' con las que devuelven una matriz(n,2)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Function obtenerDatosVector() As Single(,)
        ' Column 0 stays zero and the points fill columns 1..numDatos, so passing the result to
        ' the two-dimensional insertarDatosVector with default limits restores the same points.
        Dim Aux(1, numDatos) As Single
        For Indice As Integer = 1 To numDatos
            Aux(0, Indice) = serieX(Indice)
            Aux(1, Indice) = serieY(Indice)
        Next

        Return Aux

    End Function

    Public Overrides Function obtenerDatosVector(ByRef serX() As Single, ByRef serY() As Single) As Integer
        '---------------------------------------------------------------------------------------------------
        'Pasando x por referencia, al sistema le cuesta menos idear el marshaling

        ReDim serX(numDatos)
        ' The caller's arrays are replaced by new ones with bounds 0..numDatos, slot 0 stays zero,
        ' and the return value is the number of points copied.
        ReDim serY(numDatos)

        For Indice As Integer = 1 To numDatos
            serX(Indice) = serieX(Indice)
            serY(Indice) = serieY(Indice)
        Next

        Return numDatos

    End Function

    Public Overrides Function sePuedeCerrar() As Boolean

        ' ------------------------------------------------------------------
        ' Comprueba si hay cambios que pudieran perderse
        ' -------------------------------------------------------------------

        ' Antes de salir, comprobar si hay datos que pudieran perderse
        sePuedeCerrar = Not HayCambios

    End Function

#Region "Valores de los Datos"

    Public Function valor(ByVal nNn As Integer) As System.Drawing.PointF

        ' Indices that InterCerrado rejects against 1 and numDatos return PointF.Empty, which
        ' cannot be told apart from a real point at (0,0).
        If InterCerrado(1, nNn, numDatos) Then
            Return New System.Drawing.PointF(serieX(nNn), serieY(nNn))
        Else
            Return System.Drawing.PointF.Empty
        End If

    End Function


#End Region

#End Region


End Class
