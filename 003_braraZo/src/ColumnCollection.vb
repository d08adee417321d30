' Keeps an indexed list of Column objects and republishes changes through a single Changed event.
' Add hooks each added column's Changed event to the collection's OnChanged. Edits to that
' column's Text or Width then reach listeners with the column as sender. Add, Insert and Remove
' also raise Changed themselves, with the collection as sender.
Option Explicit On
Option Strict On
Imports System
Imports System.Collections

<Serializable()> Public Class ColumnCollection
    Inherits Collections.CollectionBase

    Default Public Property Item(ByVal index As Integer) As Column
        Get
            Return CType(List(index), Column)
        End Get
        Set(ByVal Value As Column)
            List(index) = Value
        End Set
    End Property

    Public Function Add(ByVal value As Column) As Integer
        Dim i As Integer = List.Add(value)
        ' A column that changes passes itself as sender, and OnChanged forwards that sender
        ' unchanged.
        AddHandler value.Changed, AddressOf OnChanged
        OnChanged(Me, New EventArgs)
        Return i
    End Function

    Public Function Add(ByVal text As String) As Column
        Dim c As New Column()
        ' Text is set before Add subscribes, so this assignment raises no collection event; Width
        ' keeps the Column default of 100.
        c.Text = text

        Add(c)
        Return c
    End Function

    Public Function Add(ByVal text As String, _
                         ByVal width As Integer) As Column
        Dim c As New Column()
        c.Text = text
        c.Width = width

        Add(c)
        Return c
    End Function

    Public Function IndexOf(ByVal value As Column) As Integer
        Return List.IndexOf(value)
    End Function

    Public Sub Insert(ByVal index As Integer, ByVal value As Column)
        List.Insert(index, value)
        OnChanged(Me, New EventArgs)
    End Sub

    Public Sub Remove(ByVal value As Column)
        List.Remove(value)
        ' The handler is detached after removal so a removed column's later edits no longer raise
        ' the collection's Changed.
        RemoveHandler value.Changed, AddressOf OnChanged
        OnChanged(Me, New EventArgs)
    End Sub

    Public Function Contains(ByVal value As Column) As Boolean
        Return List.Contains(value)
    End Function

    ''' <summary>
    ''' Evento de Cambios
    ''' </summary>
    Public Event Changed(ByVal sender As Object, ByVal e As EventArgs)

    Protected Friend Sub OnChanged(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent Changed(sender, e)
    End Sub

End Class
