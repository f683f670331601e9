''' <summary>
''' Keeps a typed list of Column objects and relays change notices. A column added through Add or
''' Insert has its Changed event wired to this collection's OnChanged, so edits to that column raise
''' the collection's Changed with the column as sender. Add, Insert and Remove themselves raise
''' Changed once, with the collection as sender.
''' </summary>
<Serializable()> _
Public Class ColumnCollection
    Inherits CollectionBase
    Default Public Property Item(ByVal index As Integer) As Column
        Get
            Return CType(MyBase.List(index), Column)
        End Get
        Set(ByVal Value As Column)
            MyBase.List(index) = Value
        End Set
    End Property

    Public Overloads Function Add(ByVal value As Column) As Integer

        Dim i As Integer = MyBase.List.Add(value)

        ' リストが変更されているため, OnChanged()メソッドを呼び出す
        AddHandler value.Changed, AddressOf Me.OnChanged
        Me.OnChanged(Me, New EventArgs)

        Return i

    End Function

    Public Overloads Function Add(ByVal text As String) As Column

        Dim column As New Column
        column.Text = text

        ' Text is set before the column joins the list, when no handler is attached yet, so only
        ' this Add call raises a collection event.
        Me.Add(column)

        Return column

    End Function

    Public Overloads Function Add(ByVal text As String, _
                                  ByVal width As Integer) As Column

        Dim column As New Column
        column.Text = text
        column.Width = width

        Me.Add(column)

        Return column

    End Function
    Public Function IndexOf(ByVal value As Column) As Integer

        Return MyBase.List.IndexOf(value)

    End Function
    Public Sub Insert(ByVal index As Integer, ByVal value As Column)

        MyBase.List.Insert(index, value)
        AddHandler value.Changed, AddressOf Me.OnChanged

        ' リストが変更されているため、OnChanged()メソッドを呼び出す
        Me.OnChanged(Me, New EventArgs)

    End Sub
    Public Sub Remove(ByVal value As Column)

        MyBase.List.Remove(value)
        ' CollectionBase throws ArgumentException for a column not in the list, so in that case
        ' the handler is never unhooked and no event fires.
        RemoveHandler value.Changed, AddressOf Me.OnChanged

        ' リストが変更されているため、OnChanged()メソッドを呼び出す
        Me.OnChanged(Me, New EventArgs)

    End Sub
    Public Function Contains(ByVal value As Column) As Boolean

        Return MyBase.List.Contains(value)

    End Function
    ' ChangedイベントにJoinする為の定義
    Public Event Changed(ByVal sender As Object, ByVal e As EventArgs)
    ' Changedイベントの呼び出し
    Protected Friend Sub OnChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Listeners must check the sender: it is the collection for list edits, or the forwarded
        ' Column for property edits.
        RaiseEvent Changed(sender, e)
    End Sub
End Class
