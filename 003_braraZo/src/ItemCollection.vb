''' <summary>
''' Keeps a typed list of Item objects for one node, or, with no owner, the view's selection list.
''' Each member's MouseDown is relayed through the collection's own MouseDown, and Changed is raised
''' after every add, insert, remove or clear. Handlers are attached when an item enters through Add
''' or Insert and detached when it leaves through Remove or Clear. The indexer setter writes
''' straight to the list and wires no handler.
''' </summary>
<Serializable()> Public Class ItemCollection
    Inherits System.Collections.CollectionBase
#Region "Class variables"
    Private mView As TreeListView
    Private mOwner As Node
#End Region

#Region "Properties"
    ' View
    Public ReadOnly Property View() As TreeListView
        Get
            Return mView
        End Get
    End Property

    ' Owner
    Public ReadOnly Property Owner() As Node
        Get
            Return mOwner
        End Get
    End Property

    'De indexer, beter bekend als Let Item
    Default Public Property Item(ByVal index As Integer) As Item
        Get
            Return List(index)
        End Get
        Set(ByVal Value As Item)
            List(index) = Value
        End Set
    End Property
#End Region

#Region "Constructor"
    Public Sub New(Optional ByVal v As TreeListView = Nothing, Optional ByVal o As Node = Nothing)
        mView = v
        mOwner = o
    End Sub
#End Region

#Region "Public Methods"
    'Add
    Public Function Add(ByVal value As Item) As Integer
        Dim n As Integer = List.Add(value)
        AddHandler value.MouseDown, AddressOf OnMouseDown
        Call OnChanged(Me, New EventArgs)
        Return n
    End Function

    'Add
    Public Function Add(ByVal text As String) As Item
        ' New items take this collection's view and owner node, which Item.Selected and
        ' Item.HitTest rely on.
        Dim n As New Item(mView, mOwner)
        n.Text = text
        Call Add(n)
        Return n
    End Function

    'Let IndexOf
    Public Function IndexOf(ByVal value As Item) As Integer
        Return List.IndexOf(value)
    End Function

    'Insert
    Public Sub Insert(ByVal index As Integer, ByVal value As Item)
        List.Insert(index, value)
        AddHandler value.MouseDown, AddressOf OnMouseDown
        Call OnChanged(Me, New EventArgs)
    End Sub

    'Remove
    Public Sub Remove(ByVal value As Item)
        List.Remove(value)
        RemoveHandler value.MouseDown, AddressOf OnMouseDown
        Call OnChanged(Me, New EventArgs)
    End Sub

    'Contains
    Public Function Contains(ByVal value As Item) As Boolean
        Return List.Contains(value)
    End Function

    'Clear
    Public Shadows Sub Clear()
        ' Handlers are detached before the base Clear empties the list, because afterwards the
        ' items can no longer be reached from here.
        For Each o As Item In Me.InnerList
            RemoveHandler o.MouseDown, AddressOf OnMouseDown
        Next
        Call MyBase.Clear()
        Call OnChanged(Me, New EventArgs)
    End Sub
#End Region

#Region "Events"
    ' MouseDown
    Public Event MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
    Protected Friend Sub OnMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        RaiseEvent MouseDown(sender, e)
    End Sub

    ' Changed
    Public Event Changed(ByVal sender As Object, ByVal e As EventArgs)
    Protected Friend Sub OnChanged(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent Changed(sender, e)
    End Sub
#End Region

End Class
