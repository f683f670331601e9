''' <summary>
''' Holds one cell of a node row in the tree-list view: its text, a selection flag and bounds that
''' the view writes through the Friend field mBounds. The Selected setter keeps the view's
''' SelectedItems list in step with the flag, and it only adds or removes when the value actually
''' changes, so repeated sets do nothing. The view calls HitTest with each mouse event. HitTest
''' returns early when the owning node's own parent is collapsed. Otherwise, if the point lies
''' inside the bounds (edges included), it raises MouseDown for the owning ItemCollection to
''' forward, toggles selection and invalidates the view so it redraws.
''' </summary>
Public Class Item

    Private mView As FMerge_TreeListView  'Document that contains the item
    Private mParentNode As Node  'Parent node of the item
    Private mText As String, mSelected As Boolean = False
    Friend mBounds As Rectangle 'Item bounds

    Public Sub New(ByVal v As FMerge_TreeListView, Optional ByVal o As Node = Nothing)
        mView = v
        mParentNode = o
    End Sub

    ''' <summary>
    ''' Item's view
    ''' </summary>
    Public ReadOnly Property View() As FMerge_TreeListView
        Get
            Return mView
        End Get
    End Property

    ''' <summary>
    ''' Item's parent node
    ''' </summary>
    Public ReadOnly Property ParentNode() As Node
        Get
            Return mParentNode
        End Get
    End Property

    ''' <summary>
    ''' Item's text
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
    ''' Item's seletion state
    ''' </summary>
    Public Property Selected() As Boolean
        Get
            Return mSelected
        End Get
        Set(ByVal value As Boolean)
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


    ''' <summary>
    ''' Item's bounds
    ''' </summary>
    Public ReadOnly Property Bounds() As Rectangle
        Get
            Return mBounds
        End Get
    End Property


    Protected Friend Overloads Sub HitTest(ByVal e As MouseEventArgs)
        If Not mParentNode.ParentNode Is Nothing AndAlso mParentNode.ParentNode.State = NodeState.Collapsed Then Return

        If (e.X >= mBounds.X) AndAlso (e.X <= mBounds.X + mBounds.Width) AndAlso (e.Y >= mBounds.Y) AndAlso (e.Y <= mBounds.Y + mBounds.Height) Then
            OnMouseDown(Me, e)

            Selected = Not Selected

            mView.Invalidate()
        End If
    End Sub

    'Events
    Public Event MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)

    Protected Friend Overloads Sub OnMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        'Route MouseDown event through document
        RaiseEvent MouseDown(sender, e)
    End Sub

End Class
