''' <summary>
''' A tree node with child nodes and column items. Changes in either collection bubble up through
''' Changed.
''' </summary>
Public Class Node
    Private mView As FMerge_TreeListView  'View that contains the node
    Private mOwnerCollection As NodeCollection  'Owner collection
    Private mParentNode As Node  'Parent node of this node
    Private mID As Integer
    Private mText As String, mTag As Object, mDepth As Integer, mSelected As Boolean = False, mState As NodeState = NodeState.Collapsed
    Friend mBounds As Rectangle

    Public Sub New(ByVal v As FMerge_TreeListView, ByVal c As NodeCollection)
        mView = v
        mOwnerCollection = c

        ' The collection's Count is read before the node is added to it. So the ID is the node's
        ' creation index in that collection, starting at 0. The collection must not be Nothing.
        mID = mOwnerCollection.Count

        ' A collection with no owner node is the top level: depth 0 and no parent. Otherwise depth
        ' is one more than the owner's.
        If c.OwnerNode Is Nothing Then
            mDepth = 0
        Else
            mDepth = (c.OwnerNode.Depth) + 1
            mParentNode = c.OwnerNode
        End If

        ' Both child collections share this node's view and name this node as owner, so
        ' grandchildren get this depth plus 1.
        mNodes = New NodeCollection(mView, Me)
        mItems = New ItemCollection(mView, Me)

        AddHandler mNodes.Changed, AddressOf OnChanged
        AddHandler mItems.Changed, AddressOf OnChanged
        AddHandler mItems.MouseDown, AddressOf OnMouseDown
    End Sub


    ''' <summary>
    ''' Node view
    ''' </summary>
    Public ReadOnly Property View() As FMerge_TreeListView
        Get
            Return mView
        End Get
    End Property

    ''' <summary>
    ''' Node collection
    ''' </summary>
    Public ReadOnly Property OwnerCollection() As NodeCollection
        Get
            Return mOwnerCollection
        End Get
    End Property

    ''' <summary>
    ''' Node parent
    ''' </summary>
    Public ReadOnly Property ParentNode() As Node
        Get
            Return mParentNode
        End Get
    End Property

    ''' <summary>
    ''' Node ID, allow to know in wich order nodes were created
    ''' </summary>
    Public ReadOnly Property ID() As Integer
        Get
            Return mID
        End Get
    End Property

    ''' <summary>
    ''' Node text
    ''' </summary>
    Public Property Text() As String
        Get
            Return mText
        End Get
        Set(ByVal value As String)
            mText = value
        End Set
    End Property

    ''' <summary>
    ''' Node tag
    ''' </summary>
    Public Property Tag() As Object
        Get
            Return mTag
        End Get
        Set(ByVal value As Object)
            mTag = value
        End Set
    End Property

    ''' <summary>
    ''' Node depth
    ''' </summary>
    Public ReadOnly Property Depth() As Integer
        Get
            Return mDepth
        End Get
    End Property

    ''' <summary>
    ''' Node selection state
    ''' </summary>
    Public Property Selected() As Boolean
        Get
            Return mSelected
        End Get
        Set(ByVal value As Boolean)
            ' The view list is only touched on a real change, so repeated sets do not add the node
            ' twice. Requires a view.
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

    ''' <summary>
    ''' Node state (expanded or collapsed)
    ''' </summary>
    Public ReadOnly Property State() As NodeState
        Get
            ' Without children this reports Collapsed. The stored state is kept, so an expanded
            ' node that loses its children and later gains one shows as expanded again.
            If Not HasChildren Then Return NodeState.Collapsed
            Return mState
        End Get
    End Property

    ''' <summary>
    ''' Bounds of the node
    ''' </summary>
    Public ReadOnly Property Bounds() As Rectangle
        Get
            Return mBounds
        End Get
    End Property

    ''' <summary>
    ''' Bounds of the node's expand/collapse box
    ''' </summary>
    Public ReadOnly Property BoxBounds() As Rectangle
        Get
            ' An 8x8 box, 12 pixels left of the node and 4 down. Bounds at (40, 20) give a box
            ' from x 28 to 36 and y 24 to 32.
            Return New Rectangle(mBounds.X - 12, mBounds.Y + 4, 8, 8)
        End Get
    End Property

    ''' <summary>
    ''' Does the expand/collapse box is shown ?
    ''' </summary>
    Public ReadOnly Property BoxShown() As Boolean
        Get
            Return (mNodes.Count > 0)
        End Get
    End Property

    Private WithEvents mNodes As NodeCollection

    ''' <summary>
    ''' Node's children collection
    ''' </summary>
    Public ReadOnly Property Nodes() As NodeCollection
        Get
            Return mNodes
        End Get
    End Property

    Private WithEvents mItems As ItemCollection

    ''' <summary>
    ''' Node's items collection (text and tag)
    ''' </summary>
    Public ReadOnly Property Items() As ItemCollection
        Get
            Return mItems
        End Get
    End Property

    ''' <summary>
    ''' Does this node have at least one children ?
    ''' </summary>
    Public ReadOnly Property HasChildren() As Boolean
        Get
            Return (mNodes.Count > 0)
        End Get
    End Property

    ''' <summary>
    ''' Needs a view, since it invalidates it. Expanding a node without children changes what State
    ''' reports only once a child is added.
    ''' </summary>
    Public Sub Expand()
        'Expand the node, then redraw the view
        mState = (NodeState.Expanded)
        mView.Invalidate()
    End Sub

    Public Sub Collapse()
        'Collapse the node, then redraw the view
        mState = (NodeState.Collapsed)
        mView.Invalidate()
    End Sub

    Public Sub Remove()
        'Remove the node from its owner collection
        mOwnerCollection.Remove(Me)
    End Sub

    'Events
    Public Event Changed(ByVal sender As Object, ByVal e As EventArgs)

    Protected Friend Overloads Sub OnChanged(ByVal sender As Object, ByVal e As EventArgs)
        'Something in the node's children have changed
        RaiseEvent Changed(sender, e)
    End Sub

    Public Event MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)

    Protected Friend Overloads Sub OnMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        'Route MouseDown event through document
        RaiseEvent MouseDown(sender, e)
    End Sub

    Protected Friend Overloads Sub HitTest(ByVal e As MouseEventArgs)
        'Check if the event occured in the node, its box or its items. If so, handle it
        mNodes.HitTest(e)

        If mParentNode Is Nothing OrElse mParentNode.State = NodeState.Expanded Then
            ' The edges are inclusive. With Y = 20 and Height = 16, any Y from 20 to 36 counts as
            ' inside.
            If (e.X >= mBounds.X) AndAlso (e.X <= mBounds.X + mBounds.Width) AndAlso (e.Y >= mBounds.Y) AndAlso (e.Y <= mBounds.Y + mBounds.Height) Then
                ' MouseDown is raised before the toggle, so handlers see the selection as it was
                ' before the click.
                OnMouseDown(Me, e)

                Selected = Not Selected

                mView.Invalidate()
            End If
        End If

        If BoxShown AndAlso (mParentNode Is Nothing OrElse mParentNode.State = NodeState.Expanded) Then
            If (e.X >= BoxBounds.X) AndAlso (e.X <= BoxBounds.X + BoxBounds.Width) AndAlso (e.Y >= BoxBounds.Y) AndAlso (e.Y <= BoxBounds.Y + BoxBounds.Height) Then
                If mState = NodeState.Expanded Then
                    Collapse()
                Else
                    Expand()
                End If
            End If
        End If

        Dim i As Integer
        ' Each item checks on its own whether its row is visible.
        For i = 0 To mItems.Count - 1
            mItems.Item(i).HitTest(e)
        Next i
    End Sub
End Class
