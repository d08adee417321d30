' Describes an observation point in a pumping test. It extends a located point with distance,
' flow, start time and descent values, a measurement list kept in sorted order, and a list of
' vDatos values. The constructors first reset every field through the overridden iniciaClase, and
' the second constructor then copies identity and location from another point. copiaClase can
' either give the copy its own new lists or let both points share the same lists. clsInterpreta
' reads LasMedidas and HayMedidas to build its measured series.
Imports funGene
Imports funGene.funDeclara
Imports funGene.funMisce
Imports funHidro
Imports funHidro.funDeclaraH
Imports funTrasero


<Serializable()> _
Public Class clsPuntoObserva
    Inherits clsPuntoDalronia

    Private _elEnsayo As clsEnsayoBombeo
    Private nDistancia As Single
    Private nCaudal As Single

    Private nInicio As Integer
    Private nDescenso As Single
    Private bSoyElPozo As Boolean

    ''' <summary>
    ''' Kept in comparaMedidas order by AddMedida; clsInterpreta takes the first entry as its
    ''' reference level.
    ''' </summary>
    Private misMedidas As ArrayList

    Private bConEstadillo As Boolean

    Public aCauDes As List(Of vDatos)

    Public bUtilizado As Boolean

    ''' <summary>
    ''' The whole list is sorted again after each add, so a reading inserted out of order still ends
    ''' up in place.
    ''' </summary>
    Public Function AddMedida(ByVal laMedida As oMedida) As Boolean
        Dim laComparadora As New comparaMedidas
        misMedidas.Add(laMedida)
        misMedidas.Sort(laComparadora)
        Return True
    End Function
    Public Function RemoveMedida(ByVal laMedida As oMedida) As Boolean
        ' Removes the first entry that ArrayList considers equal; it does nothing if there is no
        ' such entry.
        misMedidas.Remove(laMedida)
    End Function
    Public Function SustituyeMedida(ByVal nIndex As Integer, ByVal laMedida As oMedida) As Boolean
        ' No sorting happens here, so the new reading must belong at nIndex; an index outside the
        ' list makes RemoveAt throw.
        misMedidas.RemoveAt(nIndex)
        misMedidas.Insert(nIndex, laMedida)
    End Function

    Public Property LasMedidas() As ArrayList
        Get
            Return misMedidas
        End Get
        Set(ByVal value As ArrayList)
            ' The new list is stored as given and is not sorted.
            misMedidas = value
        End Set
    End Property

    Public ReadOnly Property MiEnsayo() As clsEnsayoBombeo
        Get
            Return _elEnsayo
        End Get
    End Property

    Public Property Distancia() As Single
        Get
            Return nDistancia
        End Get
        Set(ByVal value As Single)
            nDistancia = value
        End Set
    End Property
    Public Property Caudal() As Single
        Get
            Return nCaudal
        End Get
        Set(ByVal value As Single)
            nCaudal = value
        End Set
    End Property
    Public Property Descenso() As Single
        Get
            Return nDescenso
        End Get
        Set(ByVal value As Single)
            nDescenso = value
        End Set
    End Property

    ''' <summary>
    ''' A separate flag, not derived from the list's count; clsInterpreta loads measurements only
    ''' when it is True.
    ''' </summary>
    Public Property HayMedidas() As Boolean
        Get
            Return bConEstadillo
        End Get
        Set(ByVal value As Boolean)
            bConEstadillo = value
        End Set
    End Property


    Public Property InicioBombeo() As Integer
        Get
            Return nInicio
        End Get
        Set(ByVal value As Integer)
            nInicio = value
        End Set
    End Property
    Public Property SoyPozoBombeo() As Boolean
        Get
            Return bSoyElPozo
        End Get
        Set(ByVal value As Boolean)
            bSoyElPozo = value
        End Set
    End Property

    Public Sub New(ByVal MiEnsayo As clsEnsayoBombeo)
        iniciaClase()
        _elEnsayo = MiEnsayo
    End Sub

    Public Sub New(ByVal MiEnsayo As clsEnsayoBombeo, ByVal elPunto As clsPuntoDalronia)
        ' The defaults come first; then identity and location are copied from elPunto, while
        ' measurements stay as medidasPorDefecto returns them.
        Me.New(MiEnsayo)
        MyBase.IDE = elPunto.IDE
        MyBase.Hoja = elPunto.Hoja
        MyBase.Octante = elPunto.Octante
        MyBase.Punto = elPunto.Punto

        MyBase.Nombre = elPunto.Nombre
        MyBase.Provincia = elPunto.Provincia
        MyBase.Municipio = elPunto.Municipio

        MyBase.X_UTM = elPunto.X_UTM
        MyBase.Y_UTM = elPunto.Y_UTM
        MyBase.Cota = elPunto.Cota
        MyBase.Huso = elPunto.Huso

    End Sub
    Public Function clonaClase() As clsPuntoObserva
        Dim oClase As New clsPuntoObserva(_elEnsayo)
        ' Passing True gives the clone its own lists.
        oClase.copiaClase(Me, True)
        Return oClase
    End Function
    Public Sub copiaClase(ByVal oClaseOri As clsPuntoObserva, ByVal bClonaDatos As Boolean)
        _elEnsayo = oClaseOri._elEnsayo

        ' Base fields are copied before this class's fields.
        MyBase.copiaClase(oClaseOri)
        Me.nDistancia = oClaseOri.nDistancia
        Me.nCaudal = oClaseOri.nCaudal
        Me.nInicio = oClaseOri.nInicio
        Me.nDescenso = oClaseOri.nDescenso
        Me.bSoyElPozo = oClaseOri.bSoyElPozo
        Me.bConEstadillo = oClaseOri.bConEstadillo

        If bClonaDatos Then
            Dim unaMedi As oMedida
            ' A new list is made, so a list shared with another point through an earlier
            ' uncloned copy keeps its measurements.
            Me.misMedidas = New ArrayList
            For Each unaMedi In oClaseOri.misMedidas
                Me.misMedidas.Add(unaMedi)
            Next
            Me.aCauDes = New List(Of vDatos)
            For Each unDato As vDatos In oClaseOri.aCauDes
                Me.aCauDes.Add(unDato)
            Next
        Else
            ' Without cloning, both points share one measurement list and one vDatos list, so a
            ' change made through either point shows in both.
            Me.misMedidas = oClaseOri.misMedidas
            Me.aCauDes = oClaseOri.aCauDes
        End If

        Me.bUtilizado = oClaseOri.bUtilizado

    End Sub
    Protected Overrides Sub iniciaClase()
        ' The base defaults are set first, then this class's fields.
        MyBase.iniciaClase()
        nDistancia = 0
        nCaudal = 0
        nInicio = 0
        nDescenso = 0
        bSoyElPozo = False
        bConEstadillo = False
        misMedidas = medidasPorDefecto()
        aCauDes = New List(Of vDatos)

        ' A new point starts marked as used.
        bUtilizado = True

    End Sub

End Class
