Option Strict On
Option Explicit On

''' <summary>
''' Añade a la clase clsSeleccionMulticapa la posibilidad de ser id losbituble por operadores
''' Lso elementos que tengan que ser localizados mediante operadores (=,&lt;,&gt;,...) deben heredar de esta clase.
''' También deben implementar la interface IConNombre.
''' Se implementa y se hereda de esta clase para poder hacer clsMulticapa de los elementos que cumplan
''' estas características.
''' </summary>
<Serializable()>
Public Class InfoElementoConNombre
    Inherits clsGeoRectangulo

    ''' <summary>
    ''' Nombre de la seleciona que sirve de ID
    ''' </summary>
    Private _nombre As String

    Public Property Nombre As String
        Get
            Return _nombre
        End Get
        Set(value As String)
            _nombre = value
        End Set
    End Property

    Public Sub New()
    End Sub

    ''' <summary>
    ''' This uses Shadows, not Overrides. Called through a clsGeoRectangulo reference, the base
    ''' clone runs and the copy has no Nombre.
    ''' </summary>
    Public Shadows Function clonaClase() As InfoElementoConNombre
        Dim retClaseInfo As New InfoElementoConNombre
        retClaseInfo.copiaClase(Me)
        Return retClaseInfo
    End Function

    Public Overloads Sub copiaClase(ByVal oClaseOri As InfoElementoConNombre)
        ' Base bounds and flags are copied first, then the name.
        MyBase.copiaClase(oClaseOri)
        _nombre = oClaseOri._nombre
    End Sub

End Class
