' Extends the base View control into a tree-shaped list. It owns the root NodeCollection plus two
' view-less collections that record the selected nodes and items. Changes anywhere in the tree
' bubble up to the root collection's Changed and end in OnNodesChanged, which repaints and raises
' NodesChanged; selection changes likewise surface as their own events. Painting starts in
' DrawItems from the root, with GetNodeBounds placing each row by depth and by rows drawn so far.
' A mouse press goes to the base class first, then down the tree through the root collection's
' HitTest.
Imports System.Drawing
Imports System.ComponentModel
Partial Public Class TreeListView
    Inherits View
#Region "Class variables"
    ''' <summary>
    ''' Horizontal pixels per depth level; a row starts at Indent times (Depth + 1), so top-level
    ''' rows already start one indent in.
    ''' </summary>
    Private mIndent As Integer = 19
    Private mSortType As SortType
    Private ViewableRows As Integer = 0 'nieuw, niets meer sowieso)
#End Region

#Region "Public Properties"

    ' Indent
    Public Property Indent() As Integer
        Get
            Return mIndent
        End Get
        Set(ByVal ind As Integer)
            mIndent = ind
        End Set
    End Property

    ' SortType
    Public Property SortType() As SortType
        Get
            Return mSortType
        End Get
        Set(ByVal st As SortType)
            ' The root collection's setter recurses through every level, so one assignment
            ' re-sorts the whole tree.
            mSortType = st
            mNodes.SortType = mSortType
            Call Invalidate()
        End Set
    End Property

#End Region

#Region "Constructor"
    Public Sub New()
        ' mNodes is created by its field initializer, which runs before this body, so the handler
        ' can be attached here.
        AddHandler mNodes.Changed, AddressOf OnNodesChanged
        ' Both selection lists are built without a view, so removing entries from them never
        ' resets a node's or item's Selected flag.
        AddHandler mSelectedNodes.Changed, AddressOf OnSelectedNodesChanged
        AddHandler mSelectedItems.Changed, AddressOf OnSelectedItemsChanged
        Call MyBase.OnFontChanged(New EventArgs)
    End Sub
#End Region

#Region "Public Properties"

    ' Nodes
    Private WithEvents mNodes As New NodeCollection(Me)
    <Browsable(False)> Public ReadOnly Property Nodes() As NodeCollection
        Get
            Return mNodes
        End Get
    End Property

    ' SelectedNodes
    Private WithEvents mSelectedNodes As New NodeCollection
    <Browsable(False)> Public ReadOnly Property SelectedNodes() As NodeCollection
        Get
            Return mSelectedNodes
        End Get
    End Property

    ' SelectedItems
    Private WithEvents mSelectedItems As New ItemCollection
    <Browsable(False)> Public ReadOnly Property SelectedItems() As ItemCollection
        Get
            Return mSelectedItems
        End Get
    End Property

#End Region

#Region "Overridden methods"

    Protected Overrides Sub DrawItems(ByVal g As System.Drawing.Graphics, ByVal r As System.Drawing.Rectangle)
        ' Reset at the start of each paint pass so the value from a previous paint does not carry
        ' over.
        ViewableRows = 0
        Call DrawNodes(g, r, mNodes)
    End Sub

#End Region

#Region "Privates"

    Private Sub DrawPlus(ByVal n As Node, ByVal g As Graphics)
        g.DrawRectangle(SystemPens.ControlDark, n.BoxBounds)
        ' With the 8 px box from BoxBounds, the vertical stroke runs down the centre at Left + 4
        ' from Top + 2 to Top + 6, crossing the horizontal stroke at Top + 4.
        g.DrawLine(SystemPens.WindowText, n.BoxBounds.Left + 4, n.BoxBounds.Top + 2, n.BoxBounds.Left + 4, n.BoxBounds.Top + 6)
        g.DrawLine(SystemPens.WindowText, n.BoxBounds.Left + 2, n.BoxBounds.Top + 4, n.BoxBounds.Left + 6, n.BoxBounds.Top + 4)
    End Sub

    Private Sub DrawMinus(ByVal n As Node, ByVal g As Graphics)
        g.DrawRectangle(SystemPens.ControlDark, n.BoxBounds)
        ' The minus keeps only the horizontal stroke of DrawPlus.
        g.DrawLine(SystemPens.WindowText, n.BoxBounds.Left + 2, n.BoxBounds.Top + 4, n.BoxBounds.Left + 6, n.BoxBounds.Top + 4)
    End Sub

    ''' <summary>
    ''' LinesDrawn is the number of rows already placed above this one, so each row's top moves down
    ''' by one RowHeight per row. The 1 px top inset and the height of RowHeight minus 2 leave a gap
    ''' between rows.
    ''' </summary>
    Private Function GetNodeBounds(ByVal n As Node, ByVal LinesDrawn As Integer) As Rectangle
        ' EEN LANGE formule !!!!
        ' Example: Indent 19, Depth 1, HeaderHeight 20, RowHeight 18, LinesDrawn 3, no scrolling
        ' gives X 38, Y 20+1+54+1 = 76, width Columns(0).Width − 39 and height 16.
        Return New Rectangle(mIndent * (n.Depth + 1) - Me.HScroll.Value, HeaderHeight + 1 + LinesDrawn * RowHeight - Me.VScroll.Value + 1, Me.Columns(0).Width - mIndent * (n.Depth + 1) - 1, RowHeight - 2)
    End Function

    Private Sub DrawLines(ByVal n As Node, ByVal g As Graphics)
        
    End Sub
#End Region

#Region "Public Methods"

    'Clear
    Public Sub Clear()
        ' The root Clear deselects only the root nodes, so both selection lists are emptied here
        ' afterwards.
        mNodes.Clear()
        mSelectedNodes.Clear()
        mSelectedItems.Clear()
        Me.Invalidate()
    End Sub

    'OnMouseDown
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDown(e)
        ' One call hit-tests the entire tree, because each node's HitTest recurses into its
        ' children and items.
        Call mNodes.HitTest(e)
    End Sub
#End Region

#Region "Events"

    ' Nodes
    Public Event NodesChanged(ByVal sender As Object, ByVal e As EventArgs)
    Protected Friend Sub OnNodesChanged(ByVal sender As Object, ByVal e As EventArgs)
        Call Invalidate()
        RaiseEvent NodesChanged(sender, e)
    End Sub

    ' SelectedNodes
    Public Event SelectedNodesChanged(ByVal sender As Object, ByVal e As EventArgs)
    Protected Friend Sub OnSelectedNodesChanged(ByVal sender As Object, ByVal e As EventArgs)
        Call Invalidate()
        RaiseEvent SelectedNodesChanged(sender, e)
    End Sub

    ' SelectedItems
    Public Event SelectedItemsChanged(ByVal sender As Object, ByVal e As EventArgs)
    Protected Friend Sub OnSelectedItemsChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Unlike the other two handlers, this one does not repaint; Item.HitTest invalidates the
        ' view itself after toggling.
        RaiseEvent SelectedItemsChanged(sender, e)
    End Sub

    ' BeforeExpand
    Public Event BeforeExpand(ByVal n As Node, ByVal e As CancelEventArgs)
    Protected Friend Sub OnBeforeExpand(ByVal n As Node, ByVal e As CancelEventArgs)
        RaiseEvent BeforeExpand(n, e)
    End Sub

    ' AfterExpand 
    Public Event AfterExpand(ByVal n As Node, ByVal e As EventArgs)
    Protected Friend Sub OnAfterExpand(ByVal n As Node, ByVal e As EventArgs)
        RaiseEvent AfterExpand(n, e)
    End Sub

#End Region

End Class
