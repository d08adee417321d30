' Abstract base for shapes that carry a bounding rectangle inherited from clsGeoRectangulo, plus a
' shape kind and a null flag. Every constructor runs iniciaClase first, so a new shape starts
' visible, unselected, of kind Ninguna and marked null. The copy constructor then overwrites those
' defaults with copiaClase. Subclasses supply vertex count, cloning, drawing, distance, hit
' testing and bound recalculation.
Imports funGene
Imports funGDI

<Serializable()> Public MustInherit Class clsShape
    Inherits clsGeoRectangulo
    Dim nTipoForma As funCapas.TipoFormas
    ''' <summary>
    ''' Starts True from iniciaClase, so a shape counts as null until Nulo is set False.
    ''' </summary>
    Dim bSoyNulo As Boolean

#Region "propiedades"

    Public MustOverride ReadOnly Property Vertices() As Integer
    Public MustOverride Function clonaClase() As clsShape
    Public Property Nulo() As Boolean
        Get
            Return bSoyNulo
        End Get
        Set(ByVal Value As Boolean)
            bSoyNulo = Value
        End Set
    End Property

    Public Property Tipo() As funCapas.TipoFormas
        Get
            Return nTipoForma
        End Get
        Set(ByVal Value As funCapas.TipoFormas)
            nTipoForma = Value
        End Set
    End Property

#End Region

#Region "Instanciador y Destructor"
    Public Sub New()
        Call iniciaClase()
    End Sub
    Public Sub New(ByVal _tipoForma As funCapas.TipoFormas)
        ' Defaults must be applied before the kind is set, or iniciaClase would reset it to
        ' Ninguna.
        Call Me.New()
        nTipoForma = _tipoForma
    End Sub
    Public Sub New(ByVal esaForma As clsShape)
        Call Me.New()
        Call Me.copiaClase(esaForma)
    End Sub
    ''' <summary>
    ''' Copies identity, bounds, visibility, selection, kind and null flag but not Centroide or
    ''' subclass data; oClaseOri must not be Nothing.
    ''' </summary>
    Public Sub copiaClase(ByVal oClaseOri As clsShape)
        MyBase.IDE = oClaseOri.IDE
        MyBase.xMin = oClaseOri.xMin
        MyBase.yMin = oClaseOri.yMin
        MyBase.xMax = oClaseOri.xMax
        MyBase.yMax = oClaseOri.yMax
        MyBase.Visible = oClaseOri.Visible
        MyBase.Seleccionado = oClaseOri.Seleccionado
        nTipoForma = oClaseOri.nTipoForma
        bSoyNulo = oClaseOri.bSoyNulo
    End Sub
    ''' <summary>
    ''' Runs the base initialisation first, then overrides visibility and selection.
    ''' </summary>
    Protected Overloads Sub iniciaClase()
        MyBase.iniciaClase()
        Me.Visible = True
        Me.Seleccionado = False
        nTipoForma = funCapas.TipoFormas.Ninguna
        bSoyNulo = True
    End Sub

#End Region

#Region "Metodos Publicos"
    Public MustOverride Sub calculos()
    Public MustOverride Function Count() As Integer
    Public MustOverride Sub dibujar(ByRef draw As Graphics, areaLienzo As Drawing.RectangleF, areaReal As clsGeoRectangulo, miLapiz As Pen, miBrocha As Brush, miSimbolo As funGDI.clsSimbolo, nModo As Integer)
    Public MustOverride Function distancia(ByRef aShape As clsShape) As Double
    Public MustOverride Function identifica(nXX As Double, nYY As Double) As Single
    ''' <summary>
    ''' Equality rests only on the base comparison; kind and null flag are ignored.
    ''' </summary>
    Public Function compara(ByVal eseEle As clsShape) As Boolean
        Dim Iguales As Boolean

        Iguales = MyBase.compara(eseEle)
        Return Iguales
    End Function

    Public Overrides Function ToString() As String
        Return Tipo.ToString
    End Function


#End Region

#Region "Metodos Privados"
    Public MustOverride Sub ReBound()
#End Region

    ''' <summary>
    ''' Puts the centroid at the middle of the bounds; polygon shapes override it.
    ''' </summary>
    Public Overridable Sub calculaCentroide()
        ' The doubles from xMed and yMed are narrowed to Single for the PointF.
        Centroide = New PointF(CSng(xMed()), CSng(yMed()))
    End Sub
End Class
