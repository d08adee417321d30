Option Explicit On
Option Strict On
Imports System
Imports System.ComponentModel

''' <summary>
''' The converter lets the forms designer write each column as code.
''' </summary>
<Serializable(), _
    TypeConverter(GetType(ColumnTypeConverter))> _
Public Class Column
    ''' <summary>
    ''' Titular de la columna dentro del grid
    ''' </summary>
    Private mText As String = "Column"

    ''' <summary>
    ''' Ancho de la columna dentro del grid
    ''' </summary>
    Private mWidth As Integer = 100

    Public Property Text() As String
        Get
            Return mText
        End Get
        Set(ByVal Value As String)
            ' Changed is raised only when the value really differs, so assigning the current text
            ' or width notifies nobody.
            If mText <> Value Then
                mText = Value
                OnChanged(Me, New EventArgs)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Defaults are the text "Column" and a width of 100.
    ''' </summary>
    Public Property Width() As Integer
        Get
            Return mWidth
        End Get
        Set(ByVal Value As Integer)
            If mWidth <> Value Then
                mWidth = Value
                OnChanged(Me, New EventArgs)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Evento de Cambios
    ''' </summary>
    Public Event Changed(ByVal sender As Object, ByVal e As EventArgs)

    Protected Friend Sub OnChanged(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent Changed(sender, e)
    End Sub

End Class
