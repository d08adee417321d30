#Region "Imports"

Imports funGene
Imports funGDI
Imports funCapas

Imports System
Imports System.Xml
Imports System.Drawing
#End Region

''' <summary>
''' Layer with no elements of its own. Drawing is handed to whoever handles dibujarCapa, so with no
''' handler nothing is drawn.
''' </summary>
<Serializable()> Public Class clsCapaWrapper
    Inherits clsCapa
#Region "Variables privadas"

#End Region
#Region "Variables Públicas"
    ''' <summary>
    ''' Evento lanzado cuando hay que dibujar los elementos de una capa
    ''' </summary>
    ''' <param name="draw">
    ''' Objeto de tipo Graphics, o lienzo de dibujo de windows
    ''' </param>
    ''' <param name="AreaLienzo">
    ''' Objeto de tipo Rectangle que nos informa del área del lienzo de draw que esta
    ''' disponible para dibujar
    ''' </param>
    Public Event dibujarCapa(ByRef draw As Graphics, _
                             ByVal areaLienzo As RectangleF, _
                             ByVal areaReal As clsGeoRectangulo, _
                             ByVal miLapiz As Pen, _
                             ByVal miBrocha As Brush, _
                             ByVal miColorSeleccion As Integer, _
                             ByVal nModo As Integer)
#End Region

#Region "Funciones privadas"

#End Region

#Region "Funciones públicas"
#Region "Sobrecargas de funciones heredadas de capa"

    ''' <summary>
    ''' There is no attribute table; callers must accept Nothing.
    ''' </summary>
    Public Overrides Function TablaCapa() As clsTabla
        Return Nothing
    End Function


    Public Sub New()
        MyBase.New()
        iniciaClase()
    End Sub
    Public Sub New(ByVal nombreCapa As String)
        Me.New()
        Me.Nombre = nombreCapa
        Tipo_Capa = funCapas.TipoCapa.tipoWrapper
    End Sub
    ''' <summary>
    ''' The name comes from the original first, then the inherited data is copied over it.
    ''' </summary>
    Public Sub New(ByVal miCapaOri As clsCapaWrapper, ByVal bClonaCapa As Boolean)
        'Llamamos al constructor con nombre
        Me.New(miCapaOri.Nombre)
        'Clonamos los datos heredados
        copiaClase(CType(miCapaOri, clsCapa), bClonaCapa)
    End Sub
    ''' <summary>
    ''' Reading is not tried when the file name is empty (AndAlso). If the name is empty or the read
    ''' returns False, the layer is reset to its defaults.
    ''' </summary>
    Public Sub New(ByVal eseArchi As clsArchivo)
        Me.New()
        'Cargamos la capa de un fichero
        If eseArchi.NombreArchivo() <> "" AndAlso ficheroCapaLee(eseArchi) Then
        Else
            iniciaClase()
        End If

        Exit Sub
    End Sub

    ''' <summary>
    ''' capaOri must really be a clsCapaWrapper or the CType cast throws. The wrapper part is copied
    ''' first, then the inherited part.
    ''' </summary>
    Public Overloads Sub copiaClase(ByVal capaOri As clsCapa, ByVal bClonaElementos As Boolean)
        Me.copiaClase(CType(capaOri, clsCapaWrapper), bClonaElementos)
        Me.copiaClase(CType(capaOri, clsCapa))
    End Sub

    Public Overloads Sub copiaClase(ByVal capaOri As clsCapaWrapper, ByVal bClonaElementos As Boolean)
    End Sub


    ''' <summary>
    ''' The base is initialised first so that Tipo_Capa ends as tipoWrapper whatever the base set.
    ''' </summary>
    Private Overloads Sub iniciaClase()
        MyBase.iniciaClase()
        Tipo_Capa = funCapas.TipoCapa.tipoWrapper
    End Sub


    ''' <summary>
    ''' Holds no elements, so the count is always 0.
    ''' </summary>
    Public Overrides Function Count() As Integer
        Count = 0
    End Function
    ''' <summary>
    ''' Reports success without reading anything, matching serializaCapa, which writes an empty
    ''' element.
    ''' </summary>
    Public Overrides Function deSerializaCapa(ByVal nVersion As Integer, ByVal cabecera As String, ByVal doc As XmlDocument) As Boolean
        deSerializaCapa = True
    End Function
    ''' <summary>
    ''' draw is passed ByRef to the event, so a handler can replace the Graphics the caller ends up
    ''' with.
    ''' </summary>
    Public Overrides Sub dibujar(ByRef draw As Graphics, _
                                 ByVal areaLienzo As RectangleF, _
                                 ByVal areaReal As clsGeoRectangulo, _
                                 ByVal miLapiz As Pen, _
                                 ByVal miBrocha As Brush, _
                                 ByVal miColorSeleccion As Integer, _
                                 Optional ByVal nModo As Integer = 0)
        'Lanza el evento para que alguien dibuje
        RaiseEvent dibujarCapa(draw, areaLienzo, areaReal, miLapiz, miBrocha, miColorSeleccion, nModo)

    End Sub

    Public Overrides Function cambiaTabla(ByVal laTabla As clsTabla) As Boolean
        cambiaTabla = False
    End Function

    Public Overrides Function ficheroCapaEscribe(ByVal eseArchi As clsArchivo) As Boolean
        Dim bHecho As Boolean
        bHecho = False

        If bHecho Then
            bParaBorrar = False
        End If

        ficheroCapaEscribe = bHecho
    End Function
    Public Overrides Function ficheroCapaLee(ByVal eseArchi As clsArchivo) As Boolean
        Return False
    End Function
    ''' <summary>
    ''' eseEle is cleared so the caller never keeps a rectangle from an earlier call.
    ''' </summary>
    Public Overrides Function identifica(ByVal nXX As Double, _
                                         ByVal nYY As Double, _
                                         ByVal nDistancia As Single, _
                                         ByVal areaReal As clsGeoRectangulo, _
                                         ByRef eseEle As clsGeoRectangulo, _
                                         ByVal nOpcion As Integer) As DataRow
        'Los elementos de tipo wrapper no tienen nada que identificar
        eseEle = Nothing

        Return Nothing
    End Function
    ''' <summary>
    ''' Returns Nothing rather than an empty array; callers must test for Nothing.
    ''' </summary>
    Public Overrides Function identificaFilas(ByVal aPuntos() As System.Drawing.PointF, _
                                              ByVal nDistancia As Single, _
                                              ByVal areaReal As clsGeoRectangulo) As System.Data.DataRow()
        identificaFilas = Nothing
    End Function
    ''' <summary>
    ''' Minimums start at Single.MaxValue and maximums at Single.MinValue, so any real point would
    ''' replace them. If any is still at its start value there is no extent, and Make is skipped.
    ''' </summary>
    Public Overrides Sub ReBound()
        'Dimensiona al area de las capas shape
        Dim regExt As New clsGeoRectangulo

        'Inicializamos las extensiones de la capa, y la posición en el vector de extensión
        regExt.xMin = Single.MaxValue
        regExt.xMax = Single.MinValue
        regExt.yMin = Single.MaxValue
        regExt.yMax = Single.MinValue

        'Comprueba que no ha habido ningún error
        If Not (regExt.xMin = Single.MaxValue _
                Or regExt.xMax = Single.MinValue _
                Or regExt.yMin = Single.MaxValue _
                Or regExt.yMax = Single.MinValue) Then

            'Si el area es cero, le aumenta el alto y ancho
            If regExt.Area = 0 Then
                ' A zero-area extent (one point or a line) is grown with ExtentPlus(100) before
                ' Make.
                regExt = regExt.ExtentPlus(100)
            End If
            MyBase.Make(regExt)

        End If

    End Sub

    ''' <summary>
    ''' Writes an empty capaWrapper element with no attributes or children.
    ''' </summary>
    Public Overrides Function serializaCapa(ByRef writer As XmlTextWriter) As Boolean

        writer.WriteStartElement("capaWrapper")
        writer.WriteEndElement()

        'Devuelve el éxito
        serializaCapa = True

    End Function

#End Region
#End Region
End Class
