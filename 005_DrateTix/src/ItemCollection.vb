''' <summary>
''' Keeps a typed list of Item objects tied to one view and one owner node. Each item that Add or
''' Insert puts in the list has its MouseDown re-raised by this collection. Add, Insert, Remove and
''' Clear each raise Changed once, after the list has changed.
''' </summary>
<Serializable()> _
Public Class ItemCollection
    Inherits CollectionBase

    Private mView As FMerge_TreeListView  'Collection's view
    Private mOwner As Node      'Collection's owner node

    Public Sub New(Optional ByVal v As FMerge_TreeListView = Nothing, Optional ByVal o As Node = Nothing)
        mView = v
        mOwner = o
    End Sub

    ''' <summary>
    ''' Collection's view
    ''' </summary>
    Public ReadOnly Property View() As FMerge_TreeListView
        Get
            Return mView
        End Get
    End Property

    ''' <summary>
    ''' Collection's owner node
    ''' </summary>
    Public ReadOnly Property Owner() As Node
        Get
            Return mOwner
        End Get
    End Property

    ''' <summary>
    ''' Access to an item in collection
    ''' </summary>
    ''' <param name="index">Item index</param>
    Default Public Property Item(ByVal index As Integer) As Item
        Get
            Return CType(List(index), Item)
        End Get
        Set(ByVal value As Item)
            ' Replacing an entry here attaches and detaches no MouseDown handlers.
            List(index) = value
        End Set
    End Property

    Public Overloads Function Add(ByVal value As Item) As Integer
        ' List.Add returns the new zero-based index, so with two items already stored it returns
        ' 2.
        Dim index As Integer = List.Add(value)
        AddHandler value.MouseDown, AddressOf OnMouseDown
        OnChanged(Me, New EventArgs)

        Return index
    End Function

    Public Overloads Function Add(ByVal text As String) As Item
        ' The new item shares this collection's view and owner, so its Selected setter and HitTest
        ' use the same view and node.
        Dim i As New Item(mView, mOwner)
        i.Text = text
        Add(i)

        Return i
    End Function

    Public Shadows Function IndexOf(ByVal value As Item) As Integer
        Return List.IndexOf(value)
    End Function

    Public Shadows Sub Insert(ByVal index As Integer, ByVal value As Item)
        List.Insert(index, value)
        AddHandler value.MouseDown, AddressOf OnMouseDown
        OnChanged(Me, New EventArgs)
    End Sub

    Public Shadows Sub Remove(ByVal value As Item)
        ' Deselects first so the item leaves the view's SelectedItems list; this step is skipped
        ' without a view because the Selected setter uses it.
        If mView IsNot Nothing Then value.Selected = False
        List.Remove(value)
        RemoveHandler value.MouseDown, AddressOf OnMouseDown
        OnChanged(Me, New EventArgs)
    End Sub

    Public Shadows Function Contains(ByVal value As Item) As Boolean
        Return List.Contains(value)
    End Function

    Public Shadows Sub Clear()
        Dim i As Integer
        ' Detaches every item before MyBase.Clear empties the list, while the items can still be
        ' reached; Clear does not deselect them.
        For i = 0 To Me.Count - 1
            If Me.Item(i) IsNot Nothing Then RemoveHandler Me.Item(i).MouseDown, AddressOf OnMouseDown
        Next i
        MyBase.Clear()
        OnChanged(Me, New EventArgs)
    End Sub

    'Events
    Public Event MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)

    Protected Friend Overloads Sub OnMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        'Route MouseDown from child to document
        RaiseEvent MouseDown(sender, e)
    End Sub

    Public Event Changed(ByVal sender As Object, ByVal e As EventArgs)

    Protected Friend Overloads Sub OnChanged(ByVal sender As Object, ByVal e As EventArgs)
        'Something have changed in the Collection : raise the event
        RaiseEvent Changed(sender, e)
    End Sub

End Class
