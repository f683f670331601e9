''' <summary>
''' Holds sibling nodes. Every add, insert, remove or clear re-sorts the list by SortType, so
''' positions follow the sort order, not the order of calls.
''' </summary>
<Serializable()> _
Public Class NodeCollection
    Inherits CollectionBase

    Private mView As FMerge_TreeListView  'view that contains the NodeCollection
    Private mOwnerNode As Node      'owner node of this collection

    Private mSortType As SortType = SortType.NoSort

    Public Sub New(Optional ByVal v As FMerge_TreeListView = Nothing, Optional ByVal o As Node = Nothing)
        mView = v
        mOwnerNode = o
    End Sub

    ''' <summary>
    ''' Collection view
    ''' </summary>
    Public ReadOnly Property View() As FMerge_TreeListView
        Get
            Return mView
        End Get
    End Property

    ''' <summary>
    ''' Collection owner node
    ''' </summary>
    Public ReadOnly Property OwnerNode() As Node
        Get
            Return mOwnerNode
        End Get
    End Property

    ''' <summary>
    ''' Access ot a node in collection
    ''' </summary>
    ''' <param name="index">Node index</param>
    Default Public Property Item(ByVal index As Integer) As Node
        Get
            Return CType(List(index), Node)
        End Get
        Set(ByVal value As Node)
            List(index) = value
        End Set
    End Property

    ''' <summary>
    ''' Sort mode of the collection
    ''' </summary>
    Public Property SortType() As SortType
        Get
            Return mSortType
        End Get
        Set(ByVal value As SortType)
            ' Setting the mode sorts this level. Each child's setter then does the same for its
            ' own children, so the mode reaches the whole subtree.
            mSortType = value
            'Sort mode have changed: sort the collection
            Sort()
            Dim i As Integer
            For i = 0 To Me.Count - 1
                Me.Item(i).Nodes.SortType = mSortType 'Apply the same sort method for each nodes
            Next i
        End Set
    End Property


    ''' <summary>
    ''' Only nodes added here have their Changed and MouseDown forwarded by this collection.
    ''' </summary>
    Public Overloads Function Add(ByVal value As Node) As Integer
        'Add a node to the collection, attach needed events, and fire the changed event
        Dim index As Integer = List.Add(value)
        AddHandler value.Changed, AddressOf OnChanged
        AddHandler value.MouseDown, AddressOf OnMouseDown
        OnChanged(Me, New EventArgs)

        Return index
    End Function

    ''' <summary>
    ''' The node is built before it is added, so its ID is the current Count. Three adds give IDs 0,
    ''' 1, 2. After one removal, the next add reuses an existing ID.
    ''' </summary>
    Public Overloads Function Add(ByVal text As String) As Node
        'Add a node by its text
        Dim n As New Node(mView, Me)
        n.Text = text
        Add(n)

        Return n
    End Function

    Public Shadows Function IndexOf(ByVal value As Node) As Integer
        Return List.IndexOf(value)
    End Function

    ''' <summary>
    ''' The index only holds until the re-sort in OnChanged. With IDs 0, 1, 2 and NoSort, a node
    ''' with ID 3 inserted at 0 ends up last.
    ''' </summary>
    Public Shadows Sub Insert(ByVal index As Integer, ByVal value As Node)
        'Insert a node in the collection and fire the changed event
        List.Insert(index, value)
        AddHandler value.Changed, AddressOf OnChanged
        AddHandler value.MouseDown, AddressOf OnMouseDown
        OnChanged(Me, New EventArgs)
    End Sub

    Public Shadows Function Contains(ByVal value As Node) As Boolean
        Return List.Contains(value)
    End Function

    Public Shadows Sub Remove(ByVal value As Node)
        'Unselect the removed node. Then remove it from collection and fire the changed event
        If mView IsNot Nothing Then value.Selected = False
        List.Remove(value)
        RemoveHandler value.Changed, AddressOf OnChanged
        RemoveHandler value.MouseDown, AddressOf OnMouseDown
        OnChanged(Me, New EventArgs)
    End Sub

    Public Shadows Sub Clear()
        Dim i As Integer
        Dim n As Node
        For i = 0 To Me.Count - 1
            n = Me.Item(i)
            If n IsNot Nothing Then
                RemoveHandler n.Changed, AddressOf OnChanged
                RemoveHandler n.MouseDown, AddressOf OnMouseDown
            End If
        Next i
        MyBase.Clear()
        OnChanged(Me, New EventArgs)
    End Sub

    ''' <summary>
    ''' Every node is tested whatever its expand state. Each node checks its parent's state itself.
    ''' </summary>
    Protected Friend Overloads Sub HitTest(ByVal e As MouseEventArgs)
        'Check if the mouse event occured on a child of a node of this collection
        Dim i As Integer
        For i = 0 To Me.Count - 1
            Me.Item(i).HitTest(e)
        Next
    End Sub

    'Events
    Public Event Changed(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Sorting comes before raising the event, so handlers see the collection already in order. The
    ''' sender is passed through unchanged as the event bubbles up.
    ''' </summary>
    Protected Friend Overloads Sub OnChanged(ByVal sender As Object, ByVal e As EventArgs)
        'Some modifications have occured in the collection, re-sort it
        Sort()
        RaiseEvent Changed(sender, e)
    End Sub

    Public Event MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)

    Protected Friend Overloads Sub OnMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        'Route mouse down event thru documnent
        RaiseEvent MouseDown(sender, e)
    End Sub

    Public Sub Sort()
        'Sort the collection according to the SortType
        Dim ic As New IS_Comparer(mSortType)
        InnerList.Sort(ic)
    End Sub

    'Comparer
    Private Class IS_Comparer
        Implements IComparer

        Private mSortType As SortType

        Public Sub New(ByVal st As SortType)
            mSortType = st
        End Sub

        Public Overloads Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim leftObj As Object = x
            Dim rightObj As Object = y

            ' Nothing sorts after any node.
            If leftObj Is Nothing AndAlso rightObj Is Nothing Then Return 0
            If leftObj Is Nothing And Not rightObj Is Nothing Then Return 1
            If Not leftObj Is Nothing And rightObj Is Nothing Then Return -1

            Dim leftNode As Node = CType(leftObj, Node)
            Dim rightNode As Node = CType(rightObj, Node)

            ' NoSort means creation order, the same as IDAscending. Any other value returns the
            ' default 0 and treats the pair as equal. Text uses String.CompareTo, which compares
            ' by the current culture.
            Select Case mSortType
                Case SortType.NoSort, SortType.IDAscending
                    Return leftNode.ID.CompareTo(rightNode.ID)
                Case SortType.IDDescending
                    Return rightNode.ID.CompareTo(leftNode.ID)
                Case SortType.TextAscending
                    Return leftNode.Text.CompareTo(rightNode.Text)
                Case SortType.TextDescending
                    Return rightNode.Text.CompareTo(leftNode.Text)
            End Select
        End Function
    End Class
End Class
