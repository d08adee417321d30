Imports funGDI
Imports System.Data
Imports System.Windows.Forms

''' <summary>
''' A clsCampo field plus the settings for showing it in a grid.
''' </summary>
<Serializable>
Public Class clsCampoGrid
    Inherits funGene.clsCampo


    ' Miembros de la clase:

    Private m_Titulo As String
    Private m_Formato As String

    Private m_Alineacion As HorizontalAlignment
    Private m_Ancho As Integer ' Ancho de la columna
    Private m_Ajustable As Byte  ' Tipo de ajuste de la columna
    Private bResaltado As Boolean
    Private bOcultable As Boolean
    Private bHayCambios As Boolean

    ' Property Procedures

    Public Property Alineacion() As HorizontalAlignment
        Get
            Return m_Alineacion
        End Get
        Set(ByVal value As HorizontalAlignment)
            m_Alineacion = value
        End Set
    End Property

    Public Property Ancho() As Integer
        Get
            Return m_Ancho
        End Get
        Set(ByVal value As Integer)
            m_Ancho = value
        End Set
    End Property

    Public Property AutoSize() As Byte
        Get
            Return m_Ajustable
        End Get
        Set(ByVal value As Byte)
            m_Ajustable = value
        End Set
    End Property

    ''' <summary>
    ''' Only stored and copied here. Nothing in this class sets it by itself.
    ''' </summary>
    Public Property HayCambios() As Boolean
        Get
            Return bHayCambios
        End Get
        Set(ByVal value As Boolean)
            bHayCambios = value
        End Set
    End Property

    Public Property MiFormato() As String
        Get
            Return m_Formato
        End Get
        Set(ByVal value As String)
            m_Formato = value
        End Set
    End Property

    ''' <summary>
    ''' Shadows hides the base member only when called through a clsCampoGrid reference. Through a
    ''' clsCampo reference the base Nombre runs and the title is not filled.
    ''' </summary>
    Public Shadows Property Nombre() As String
        Get
            Return MyBase.Nombre
        End Get
        Set(ByVal value As String)
            MyBase.Nombre = value
            ' The title follows the name only while it is empty. Example: Nombre = "Precio" with
            ' an empty title gives Titulo "Precio", and a later Nombre = "Coste" keeps "Precio".
            If m_Titulo = "" Then m_Titulo = value
        End Set
    End Property

    Public Property Ocultable() As Boolean
        Get
            Return bOcultable
        End Get
        Set(ByVal value As Boolean)
            bOcultable = value
        End Set
    End Property

    Public Property Resaltado() As Boolean
        Get
            Return bResaltado
        End Get
        Set(ByVal value As Boolean)
            bResaltado = value
        End Set
    End Property

    ' Otras propiedades

    Public Property Titulo() As String
        Get
            Return m_Titulo
        End Get
        Set(ByVal value As String)
            m_Titulo = value
        End Set
    End Property

    ' Constructores y destructores.
    ' Puede crearse vacio o
    ' con un elemento de columna
    ' o información suficiente para rellenar.

    Public Sub New()
        iniciaClase()
    End Sub

    Public Sub New(ByVal _Nombre As String, ByVal _Tipo As String, ByVal _Tam As Integer, _
                   Optional ByVal _Decimal As Integer = 0, Optional ByVal _Alias As String = "", _
                   Optional ByVal _permiteNulo As Boolean = False, _
                   Optional ByVal _sistema As Boolean = False, _
                   Optional ByVal _formato As String = "")

        MyBase.New(_Nombre, _Tipo, _Tam, _Decimal, _Alias, _permiteNulo, _sistema, _formato)
        ' Runs after the base constructor so that the title takes the alias the base has just
        ' filled.
        iniciaClase()

    End Sub

    Public Sub New(ByVal miCol As DataColumn)
        MyBase.New(miCol)
        iniciaClase()

    End Sub

    Public Sub New(eseCampo As funGene.clsCampo)
        ' Base data is copied first, then iniciaClase takes the title from that alias and resets
        ' every display setting to its default.
        MyBase.copiaClase(eseCampo)
        iniciaClase()
    End Sub

    ' Métodos de la clase

    Public Function clonaClase() As clsCampoGrid
        ' Devuelve una nueva instancia de esta misma clase,
        ' con sus miembros rellenos del mismo modo que esta.
        Dim oNuevoCampo As New clsCampoGrid()
        ' Because Me is a clsCampoGrid, the copiaClase overload below is used, so the display
        ' settings are copied too. It overwrites the defaults set by New().
        oNuevoCampo.copiaClase(Me)
        Return oNuevoCampo
    End Function

    Public Overloads Sub copiaClase(ByVal oClaseOri As clsCampoGrid)
        ' Copia el contenido de los miembros de la clase que se pasa
        ' como parámetro en los miembros de esta misma clase.
        MyBase.copiaClase(oClaseOri)

        ' Fields are assigned directly, so the copied title is not refilled from Nombre.
        m_Titulo = oClaseOri.m_Titulo
        m_Formato = oClaseOri.m_Formato

        m_Alineacion = oClaseOri.Alineacion
        m_Ancho = oClaseOri.m_Ancho
        m_Ajustable = oClaseOri.m_Ajustable

        bResaltado = oClaseOri.bResaltado
        bOcultable = oClaseOri.bOcultable
        bHayCambios = oClaseOri.bHayCambios

    End Sub


    ''' <summary>
    ''' Defaults are left alignment, width 90, AutoSize 0 and all flags False. The title starts as
    ''' the alias.
    ''' </summary>
    Private Sub iniciaClase()
        ' Da valores por defecto a las propiedades de la clase.
        m_Titulo = Me.MiAlias
        m_Formato = ""

        m_Alineacion = HorizontalAlignment.Left
        m_Ancho = 90
        m_Ajustable = 0

        bResaltado = False
        bOcultable = False
        bHayCambios = False

    End Sub

End Class
