''' <summary>
''' Represents one selectable entry belonging to a Node. It holds the entry's text, its selection
''' flag and the rectangle it was last placed in. Changing Selected keeps the view's SelectedItems
''' collection in step. A mouse press inside its bounds, forwarded by the owning node's HitTest,
''' raises MouseDown, then toggles the selection and repaints the view.
''' </summary>
Public Class Item
#Region "Class variables"
    Private mView As TreeListView
    Private mParentNode As Node
    Private mText As String
    Private mSelected As Boolean = False
    ''' <summary>
    ''' Friend so other code in the assembly can record where the item sits on screen; HitTest
    ''' compares clicks against this rectangle.
    ''' </summary>
    Friend mBounds As Rectangle
#End Region

#Region "Constructor"
    Public Sub New(ByVal v As TreeListView, Optional ByVal o As Node = Nothing)
        mView = v
        mParentNode = o
    End Sub
#End Region

#Region "Properties"
    ' View
    Public ReadOnly Property View() As TreeListView
        Get
            Return mView
        End Get
    End Property

    ' ParentNode
    Public ReadOnly Property ParentNode() As Node
        Get
            Return mParentNode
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

    ' Selected
    Public Property Selected() As Boolean
        Get
            Return mSelected
        End Get
        Set(ByVal value As Boolean)
            ' Only a real change touches SelectedItems, so setting the same value twice never adds
            ' a duplicate entry or removes one that is not there.
            If mSelected <> value Then
                mSelected = value
                If mSelected Then
                    mView.SelectedItems.Add(Me)
                Else
                    mView.SelectedItems.Remove(Me)
                End If
            End If
        End Set
    End Property

    ' Bounds
    Public ReadOnly Property Bounds() As Rectangle
        Get
            Return mBounds
        End Get
    End Property
#End Region

#Region "Privates"
    Protected Friend Sub HitTest(ByVal e As MouseEventArgs)
        ' Items answer only when the owner node's parent is absent or not collapsed. Edges count
        ' as inside, so bounds with X 10 and Width 50 accept X 10 through 60.
        If mParentNode.ParentNode Is Nothing OrElse mParentNode.ParentNode.State <> NodeState.Collapsed Then
            If (e.X >= mBounds.X) AndAlso (e.X <= mBounds.X + mBounds.Width) AndAlso (e.Y >= mBounds.Y) AndAlso (e.Y <= mBounds.Y + mBounds.Height) Then
                Call OnMouseDown(Me, e)
                ' MouseDown fires before the toggle, so handlers still see the previous Selected
                ' value.
                Selected = Not Selected
                mView.Invalidate()
            End If
        End If
    End Sub

#End Region

#Region "Events"
    ' MouseDown
    Public Event MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)

    Protected Friend Sub OnMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        RaiseEvent MouseDown(sender, e)
    End Sub

#End Region

End Class
