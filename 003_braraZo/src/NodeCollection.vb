''' <summary>
''' Holds an ordered list of Node objects for the view's root, a node's children or the view's
''' selection, kept sorted by the current SortType. Every add, insert, remove or clear goes through
''' OnChanged, and so does every Changed bubbling up from a member node. OnChanged re-sorts before
''' re-raising Changed, so order is restored before any listener runs. MouseDown from members is
''' relayed, and HitTest walks the members in list order. Collections without a view leave members'
''' Selected flags untouched when removing them.
''' </summary>
<Serializable()> Public Class NodeCollection
    Inherits System.Collections.CollectionBase

#Region "Klassen variables"
    Private mView As TreeListView
    Private mOwnerNode As Node
    Private mSortType As SortType = SortType.NoSort
#End Region

#Region "Properties"

    'View
    Public ReadOnly Property View() As TreeListView
        Get
            Return mView
        End Get
    End Property

    'OwnerNode
    Public ReadOnly Property OwnerNode() As Node
        Get
            Return mOwnerNode
        End Get
    End Property

    'De indexer, beter bekend als Let Item
    Default Public Property Item(ByVal index As Integer) As Node
        Get
            Return List(index)
        End Get
        Set(ByVal Value As Node)
            List(index) = Value
        End Set
    End Property

    'SortType
    Public Property SortType() As SortType
        Get
            Return mSortType
        End Get
        Set(ByVal sortTyp As SortType)
            ' Setting the type re-sorts this level and pushes the same type into every child
            ' collection, recursing down the whole subtree.
            mSortType = sortTyp
            Call Sort()
            For i As Integer = 0 To Me.Count - 1
                Me.Item(i).Nodes.SortType = mSortType
            Next
        End Set
    End Property
#End Region

#Region "Public Methods"

    Public Sub New(Optional ByVal v As TreeListView = Nothing, Optional ByVal o As Node = Nothing)
        mView = v
        mOwnerNode = o
    End Sub

    'Add
    Public Function Add(ByVal value As Node) As Integer
        Dim n As Integer = List.Add(value)
        AddHandler value.Changed, AddressOf OnChanged
        AddHandler value.MouseDown, AddressOf OnMouseDown
        ' Sorting happens inside OnChanged, so the index returned by List.Add may no longer match
        ' the node's position once the caller receives it.
        Call OnChanged(Me, New EventArgs)
        Return n
    End Function

    'Add
    Public Function Add(ByVal text As String) As Node
        Dim n As New Node(mView, Me)
        n.Text = text
        Call Add(n)
        Return n
    End Function

    'Let IndexOf
    Public Function IndexOf(ByVal value As Node) As Integer
        Return List.IndexOf(value)
    End Function

    'Insert
    Public Sub Insert(ByVal index As Integer, ByVal value As Node)
        List.Insert(index, value)
        AddHandler value.Changed, AddressOf OnChanged
        AddHandler value.MouseDown, AddressOf OnMouseDown
        Call OnChanged(Me, New EventArgs)
    End Sub

    'Contains
    Public Function Contains(ByVal value As Node) As Boolean
        Return List.Contains(value)
    End Function

    'Remove
    Public Sub Remove(ByVal value As Node)
        ' Only a collection tied to a view clears the node's selection. In the view's
        ' SelectedNodes list mView is Nothing, so the removal that Node.Selected = False triggers
        ' does not call back into Selected.
        If mView IsNot Nothing Then value.Selected = False
        List.Remove(value)
        RemoveHandler value.Changed, AddressOf OnChanged
        RemoveHandler value.MouseDown, AddressOf OnMouseDown
        Call OnChanged(Me, New EventArgs)
    End Sub

    'Clear
    Public Shadows Sub Clear()
        ' The loop walks a copy of the list, so the set of nodes visited is fixed before any
        ' Selected change runs.
        For Each o As Node In Me.InnerList.ToArray()
            If mView IsNot Nothing Then o.Selected = False
            RemoveHandler o.Changed, AddressOf OnChanged
            RemoveHandler o.MouseDown, AddressOf OnMouseDown
        Next
        Call MyBase.Clear()
        Call OnChanged(Me, New EventArgs)
    End Sub

    Protected Friend Sub HitTest(ByVal e As MouseEventArgs)
        For i As Integer = 0 To Me.Count - 1
            Call Me.Item(i).HitTest(e)
        Next
    End Sub
#End Region

#Region "Events"

    ' Changed
    Public Event Changed(ByVal sender As Object, ByVal e As EventArgs)

    Protected Friend Sub OnChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Re-sorting on every change keeps nodes in ID order even under NoSort, because NoSort
        ' compares IDs ascending.
        Call Sort()
        RaiseEvent Changed(sender, e)
    End Sub

    ' MouseDown
    Public Event MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)

    Protected Friend Sub OnMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        RaiseEvent MouseDown(sender, e)
    End Sub
#End Region

#Region "Privates"

    Public Sub Sort()
        Dim sc As New SortClass(mSortType)
        Me.InnerList.Sort(sc)
    End Sub

    Private Class SortClass
        Implements IComparer
        Private mSortType As SortType
        
        Sub New(ByVal st As SortType)
            mSortType = st
        End Sub
        
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            ' de null gevallen
            Dim ox, oy As Object
            ox = x
            oy = y
            ' Nothing entries sort after real nodes: comparing Nothing with a node returns 1, and
            ' a node with Nothing returns -1.
            If ox Is Nothing AndAlso oy Is Nothing Then Return 0
            If (ox Is Nothing) And (Not (oy Is Nothing)) Then Return 1
            If (Not (ox Is Nothing)) And (oy Is Nothing) Then Return -1

            Dim xN, yN As Node
            xN = CType(x, Node)
            yN = CType(y, Node)

            ' geval B is het vergelijken van twee elemenenten, via VB-Functies IComparable en Sort
            Select Case mSortType
                Case SortType.IDAscending, SortType.NoSort
                    ' Example: IDs 2 and 0 give 1 here, so the node with ID 0 comes first;
                    ' IDDescending swaps the operands to reverse that.
                    Return xN.ID.CompareTo(yN.ID)
                Case SortType.IDDescending
                    Return yN.ID.CompareTo(xN.ID)
                Case SortType.TextAscending
                    ' String.CompareTo uses the current culture's rules, so text order can differ
                    ' between machines with different culture settings.
                    Return xN.Text.CompareTo(yN.Text)
                Case SortType.TextDescending
                    Return yN.Text.CompareTo(xN.Text)
            End Select

        End Function
    End Class
#End Region

End Class
