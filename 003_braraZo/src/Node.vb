' Builds the tree model. Each node knows its view, the collection it sits in, its parent and its
' depth, and it owns child nodes and items whose Changed and MouseDown it bubbles upward. Expanded
' state is stored per node but reported only while the node has children; Expand and Collapse just
' record the state and repaint. Mouse handling runs through HitTest, which the view calls on the
' root collection. HitTest recurses into child nodes first, then tests this node's row and
' plus/minus box, then its items.
Imports System.ComponentModel
Public Class Node
#Region "Class variables"
    Private mView As TreeListView
    Private mOwnerCollection As NodeCollection
    Private mParentNode As Node
    Private mID As Integer
    Private mText As String
    Private mTag As Object
    Private mDepth As Integer
    Private mSelected As Boolean = False
    Private mState As NodeState = NodeState.Collapsed
    ''' <summary>
    ''' Friend so code elsewhere in the assembly can record the row rectangle; BoxBounds and HitTest
    ''' both derive from it.
    ''' </summary>
    Friend mBounds As Rectangle
#End Region

#Region "Constructor"

    Public Sub New(ByVal v As TreeListView, ByVal c As NodeCollection)

        mView = v
        mOwnerCollection = c
        ' ID is the owner collection's count before this node is added, so nodes made by Add get
        ' 0, 1, 2 in creation order. IDs are not renumbered after a removal, and NoSort ordering
        ' relies on them.
        mID = mOwnerCollection.Count

        ' bepalen depth, met een muggeziftje caching achterwege (speed)
        If c.OwnerNode Is Nothing Then
            mDepth = 0
        Else
            ' Depth is fixed here from the owner node and never recomputed: a root-level
            ' collection gives 0, and a child of a depth-1 node gets 2.
            mDepth = c.OwnerNode.Depth + 1
            mParentNode = c.OwnerNode
        End If

        mNodes = New NodeCollection(mView, Me)
        mItems = New ItemCollection(mView, Me)

        'events leggen en verder doorgeven
        AddHandler mNodes.Changed, AddressOf OnChanged
        AddHandler mItems.Changed, AddressOf OnChanged
        AddHandler mItems.MouseDown, AddressOf OnMouseDown

    End Sub
#End Region

#Region "Properties"

    ' View
    Public ReadOnly Property View() As TreeListView
        Get
            Return mView
        End Get
    End Property

    ' OwnerCollection
    Public ReadOnly Property OwnerCollection() As NodeCollection
        Get
            Return mOwnerCollection
        End Get
    End Property

    ' ParentNode
    Public ReadOnly Property ParentNode() As Node
        Get
            Return mParentNode
        End Get
    End Property

    ' ID
    Public ReadOnly Property ID() As Integer
        Get
            Return mID
        End Get
    End Property

    'Text
    Public Property Text() As String
        Get
            Return mText
        End Get
        Set(ByVal txt As String)
            mText = txt
        End Set
    End Property

    ' Tag
    Public Property Tag() As Object
        Get
            Return mTag
        End Get
        Set(ByVal value As Object)
            mTag = value
        End Set
    End Property

    ' Depth
    Public ReadOnly Property Depth() As Integer
        Get
            Return mDepth
        End Get
    End Property

    ' Selected
    Public Property Selected() As Boolean
        Get
            Return mSelected
        End Get
        Set(ByVal value As Boolean)
            If mSelected <> value Then
                mSelected = value
                If mSelected Then
                    mView.SelectedNodes.Add(Me)
                Else
                    mView.SelectedNodes.Remove(Me)
                End If
            End If
        End Set
    End Property

    ' State
    Public ReadOnly Property State() As NodeState
        Get
            ' A childless node always reports Collapsed even if Expand was called. If it gains
            ' children later, it therefore shows as expanded at once when mState was set earlier.
            If Me.HasChildren Then
                Return mState
            Else
                Return NodeState.Collapsed
            End If
        End Get
    End Property

    ' Bounds
    Public ReadOnly Property Bounds() As Rectangle
        Get
            Return mBounds
        End Get
    End Property

    ' BoxBounds
    Public ReadOnly Property BoxBounds() As Rectangle
        Get
            ' An 8 by 8 box placed 12 px left of the row and 4 px down: bounds at X 38, Y 76 give
            ' a box at X 26, Y 80.
            Return New Rectangle(mBounds.X - 12, mBounds.Y + 4, 8, 8)
        End Get
    End Property

    ' BoxShown
    Public ReadOnly Property BoxShown() As Boolean
        Get
            Return (mNodes.Count > 0)
        End Get
    End Property

    ' Nodes
    Private WithEvents mNodes As NodeCollection
    Public ReadOnly Property Nodes() As NodeCollection
        Get
            Return mNodes
        End Get
    End Property

    ' Items
    Private WithEvents mItems As ItemCollection
    Public ReadOnly Property Items() As ItemCollection
        Get
            Return mItems
        End Get
    End Property

    ' HasChildren
    Public ReadOnly Property HasChildren() As Boolean
        Get
            Return (mNodes.Count > 0)
        End Get
    End Property

#End Region

#Region "Public Methods"

    'Expand
    Public Sub Expand()
        ' Only the stored state changes and the whole view repaints; no children check is made.
        mState = NodeState.Expanded
        mView.Invalidate()
    End Sub

    'Collapse
    Public Sub Collapse()
        mState = NodeState.Collapsed
        mView.Invalidate()
    End Sub

    'Remove
    Public Sub Remove()
        mOwnerCollection.Remove(Me)
    End Sub

#End Region

#Region "Events"
    ' Changed
    Public Event Changed(ByVal sender As Object, ByVal e As EventArgs)
    Protected Friend Sub OnChanged(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent Changed(sender, e)
    End Sub

    ' MouseDown
    Public Event MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
    Protected Friend Sub OnMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        RaiseEvent MouseDown(sender, e)
    End Sub
#End Region

#Region "Privates"
    Protected Friend Sub HitTest(ByVal e As MouseEventArgs)
        ' Children are tested first, while this node's state is still the one from before the
        ' click. Toggling the box further down therefore cannot hide or reveal a child within the
        ' same click.
        mNodes.HitTest(e)

        ' A row answers only when it is a top-level node or its parent is expanded; edges are
        ' inclusive.
        If mParentNode Is Nothing OrElse mParentNode.State = NodeState.Expanded Then
            If (e.X >= mBounds.X) AndAlso (e.X <= mBounds.X + mBounds.Width) AndAlso (e.Y >= mBounds.Y) AndAlso (e.Y <= mBounds.Y + mBounds.Height) Then
                Call OnMouseDown(Me, e)
                Selected = Not Selected
                mView.Invalidate()
            End If
        End If

        ' The box is tested separately from the row, and only when there are child nodes. With the
        ' box ending left of the row's X, a click on it toggles expansion without selecting the
        ' node.
        If Me.BoxShown Then
            If (e.X >= BoxBounds.X) AndAlso (e.X <= BoxBounds.X + BoxBounds.Width) AndAlso (e.Y >= BoxBounds.Y) AndAlso (e.Y <= BoxBounds.Y + BoxBounds.Height) Then
                If mState = NodeState.Expanded Then
                    Call Collapse()
                Else
                    Call Expand()
                End If
            End If
        End If

        ' Items are tested last; Item.HitTest applies its own visibility rule, based on this
        ' node's parent.
        For i As Integer = 0 To mItems.Count - 1
            Call mItems(i).HitTest(e)
        Next

    End Sub
#End Region

End Class
