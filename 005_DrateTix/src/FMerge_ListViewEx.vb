' Provides an owner-drawn list view built on FMerge_View, with the row collection
' (ListViewExItemCollection), rows (ListViewExItem), per-row cell collections and cells, plus type
' converters used by the designer. Changes flow upward through Changed events: a cell's Text or
' Tag change raises its collection's Changed, which the owning row re-raises. A change to the
' control's Items collection makes the control recompute TotalHeight, repaint and raise
' ItemsChanged. Selection state is held twice, in each row's Selected flag and in the
' SelectedItems collection, and OnMouseDown and ItemsCollection.Remove keep the two in step.
' Painting walks Items in order and draws the row text in column 0 and each cell in the next
' column.
Imports System.Runtime.CompilerServices
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.ComponentModel.Design.Serialization
Imports System.Reflection


Public Class FMerge_ListViewEx
	Inherits FMerge_View

    Public Sub New()
        MyBase.New()
        ' Only the main Items collection is wired here, so adding to or removing from
        ' SelectedItems does not recompute height or raise ItemsChanged.
        AddHandler mItems.Changed, AddressOf OnItemsChanged
    End Sub

#Region "Items Collection"
    Private WithEvents mItems As New ListViewExItemCollection(Me)
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Items() As ListViewExItemCollection
        Get
            Return mItems
        End Get
    End Property
#End Region


#Region "Selected Items Collection"
    ''' <summary>
    ''' Built with the same owner as Items, so its Remove can reach the control, but the check in
    ''' Remove keeps it from cascading into any other collection.
    ''' </summary>
    Private WithEvents mSelectedItems As New ListViewExItemCollection(Me)
    Public ReadOnly Property SelectedItems() As ListViewExItemCollection
        Get
            Return mSelectedItems
        End Get
    End Property
#End Region


#Region "Events"
    Public Event ItemsChanged(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Total scroll height is the row count times RowHeight, so 5 rows of 20 pixels give 100; the
    ''' repaint and event follow so handlers see the updated height.
    ''' </summary>
    Protected Friend Sub OnItemsChanged(ByVal sender As Object, ByVal e As EventArgs)
        Me.TotalHeight = mItems.Count * Me.RowHeight()
        Me.Invalidate()
        RaiseEvent ItemsChanged(sender, e)
    End Sub
#End Region


#Region "Helper Functions"
    ''' <summary>
    ''' Rows stack directly under the header and shift up by the vertical scroll offset. With
    ''' RowHeight 20, HeaderHeight 24 and VScroll.Value 10, row 3 starts at 3*20+24-10 = 74 and is
    ''' 18 high, leaving a 2 pixel gap between rows. Width is the control width less 5, and less the
    ''' scrollbar width when it is shown (200-5-17 = 178).
    ''' </summary>
    Private Function GetItemBounds(ByVal item As Integer) As Rectangle
        If VScroll.Visible Then
            Return New Rectangle( _
                2, _
                item * RowHeight + HeaderHeight - VScroll.Value, _
                Me.Width - 5 - VScroll.Width, _
                RowHeight - 2)
        Else
            Return New Rectangle( _
                2, _
                item * RowHeight + HeaderHeight - VScroll.Value, _
                Me.Width - 5, _
                RowHeight - 2)
        End If
    End Function

    ''' <summary>
    ''' Looks the row up by position in Items, so it only gives a real position for rows held in
    ''' that collection.
    ''' </summary>
    Private Function GetItemBounds(ByVal item As ListViewExItem) As Rectangle
        Return GetItemBounds(mItems.IndexOf(item))
    End Function
#End Region

    ''' <summary>
    ''' Rows are drawn top to bottom and only where they meet the clip rectangle r. Each row shows
    ''' its own Text in column 0 and its cells in columns 1, 2 and so on, each clipped to its column
    ''' width and offset 3 pixels right and 2 down.
    ''' </summary>
    Protected Overrides Sub DrawItems(ByVal g As System.Drawing.Graphics, ByVal r As System.Drawing.Rectangle)
        Using iBrush As New SolidBrush(Me.SelectedColor)
        Dim irBounds, icrBounds As Rectangle
        Dim i As ListViewExItem
        Dim si As ListViewExSubItem

        ' Recomputed on every paint, so the scroll height follows Items even if a change raised no
        ' event.
        Me.TotalHeight = mItems.Count * RowHeight

        For itemIndex As Integer = 0 To mItems.Count - 1
            i = Me.mItems.Item(itemIndex)
            irBounds = GetItemBounds(itemIndex)
            icrBounds = GetColBounds(0)

            ' Rows wholly above the clip area are skipped.
            If irBounds.Bottom >= r.Top Then
                ' Rows are in ascending vertical order, so the first row starting below the clip
                ' area ends the paint; the Using block still disposes the brush on this early
                ' exit.
                If irBounds.Top > r.Bottom Then
                    Exit Sub
                Else
                    ' Selected rows get a filled background in SelectedColor with a highlight
                    ' border before the text is drawn over them.
                    If i.Selected Then
                        g.FillRectangle(iBrush, irBounds)
                        g.DrawRectangle(SystemPens.Highlight, irBounds)
                    End If
                    g.DrawString(ClipText(i.Text, g, icrBounds.Width), _
                                 Me.Font, _
                                 SystemBrushes.WindowText, _
                                 icrBounds.Left + 3, _
                                 irBounds.Top + 2)

                    For J As Integer = 0 To i.SubItems.Count - 1
                        si = i.SubItems.Item(J)
                        ' A cell with no matching column makes GetColBounds fail; that cell and
                        ' all later ones in the row are left undrawn instead of failing the paint.
                        Try
                            icrBounds = GetColBounds(J + 1)
                        Catch
                            Exit For
                        End Try
                        g.DrawString(ClipText(si.Text, g, icrBounds.Width), _
                                     Me.Font, _
                                     SystemBrushes.WindowText, _
                                     icrBounds.Left + 3, _
                                     irBounds.Top + 2)

                    Next J

                End If

            End If

        Next
        End Using

    End Sub


    ''' <summary>
    ''' Toggles selection of the first row under the pointer, updating both the row's Selected flag
    ''' and SelectedItems together, then repaints. Clicks outside every row change nothing.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDown(e)

        For I As Integer = 0 To mItems.Count - 1
            If MouseInRect(e, GetItemBounds(I)) Then
                If mSelectedItems.Contains(mItems.Item(I)) Then
                    mItems.Item(I).Selected = False
                    mSelectedItems.Remove(mItems.Item(I))
                Else
                    mItems.Item(I).Selected = True
                    mSelectedItems.Add(mItems.Item(I))
                End If
                Invalidate()
                Exit Sub
            End If
        Next

    End Sub

End Class

''' <summary>
''' Typed list of rows on top of CollectionBase; Add, Insert and Remove raise Changed after changing
''' the list, and the Item setter does not.
''' </summary>
<Serializable()> _
Public Class ListViewExItemCollection
    Inherits System.Collections.CollectionBase

    ''' <summary>
    ''' The control this collection belongs to, used by Remove to reach SelectedItems.
    ''' </summary>
    Private mListViewEx As FMerge_ListViewEx

    Public Sub New(ByVal view As FMerge_ListViewEx)
        mListViewEx = view
    End Sub

    Public ReadOnly Property ListViewEx() As FMerge_ListViewEx
        Get
            Return mListViewEx
        End Get
    End Property

    Default Public Property Item(ByVal index As Integer) As ListViewExItem
        Get
            Item = CType(List(index), ListViewExItem)
        End Get
        Set(ByVal Value As ListViewExItem)
            List(index) = Value
        End Set
    End Property

    Public Function Add(ByVal value As ListViewExItem) As Integer
        Add = List.Add(value)
        OnChanged(Me, New EventArgs())
    End Function

    ''' <summary>
    ''' Creates a row with the given text and adds it through the typed Add, so Changed is raised
    ''' once.
    ''' </summary>
    Public Function Add(ByVal text As String) As ListViewExItem
        Dim t As New ListViewExItem()

        t.Text = text
        Add(t)
        Return t
    End Function

    Public Function IndexOf(ByVal value As ListViewExItem) As Integer
        Return List.IndexOf(value)
    End Function

    Public Sub Insert(ByVal index As Integer, ByVal value As ListViewExItem)
        List.Insert(index, value)
        OnChanged(Me, New EventArgs())
    End Sub

    ''' <summary>
    ''' Changed is raised after the removal. When this is the control's Items collection and the row
    ''' was selected, the row is also deselected and dropped from SelectedItems so no selection
    ''' refers to a row no longer listed.
    ''' </summary>
    Public Sub Remove(ByVal value As ListViewExItem)
        List.Remove(value)
        If Not mListViewEx Is Nothing AndAlso Me Is mListViewEx.Items AndAlso mListViewEx.SelectedItems.Contains(value) Then
            value.Selected = False
            mListViewEx.SelectedItems.Remove(value)
        End If
        OnChanged(Me, New EventArgs())
    End Sub

    Public Function Contains(ByVal value As ListViewExItem) As Boolean
        ' If value is not of type ListViewExItem, this will return false.
        Contains = List.Contains(value)
    End Function

    Public Event Changed(ByVal sender As Object, ByVal e As EventArgs)

    Protected Friend Sub OnChanged(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent Changed(sender, e)
    End Sub

End Class

''' <summary>
''' A row of the list: its own Text for column 0 plus a cell collection for later columns. Cell
''' changes arrive through SubItems.Changed and are re-raised as this row's Changed.
''' </summary>
<TypeConverter(GetType(ListViewExItemTypeConverter)), Serializable()> _
Public Class ListViewExItem

    Public Sub New()
        AddHandler mSubItems.Changed, AddressOf OnChanged
    End Sub

#Region "Properties"

    Private mText As String
    ''' <summary>
    ''' Assigning Text raises no Changed event, unlike Tag.
    ''' </summary>
    Public Property Text() As String
        Get
            Return mText
        End Get
        Set(ByVal Value As String)
            mText = Value
        End Set
    End Property

    Private mTag As Object
    Public Property Tag() As Object
        Get
            Return mTag
        End Get
        Set(ByVal Value As Object)
            ' Compares by reference, so assigning a boxed number equal to the current one still
            ' counts as a change, because each boxing makes a new object.
            If Not mTag Is Value Then
                mTag = Value
                OnChanged(Me, New EventArgs())
            End If
        End Set
    End Property

    Private mSelected As Boolean = False
    ''' <summary>
    ''' Only the flag; keeping it in step with the control's SelectedItems is left to the callers
    ''' that change it.
    ''' </summary>
    Public Property Selected() As Boolean
        Get
            Return mSelected
        End Get
        Set(ByVal Value As Boolean)
            mSelected = Value
        End Set
    End Property

    Private WithEvents mSubItems As New ListViewExSubItemCollection(Me)
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property SubItems() As ListViewExSubItemCollection
        Get
            Return mSubItems
        End Get
    End Property
#End Region


#Region "Events"
    Public Event Changed(ByVal sender As Object, ByVal e As EventArgs)

    Protected Friend Sub OnChanged(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent Changed(sender, e)
    End Sub
#End Region

End Class

''' <summary>
''' Typed list of cells for one row. Add and Insert subscribe to each cell's Changed and Remove
''' unsubscribes, so edits to a listed cell surface as this collection's Changed.
''' </summary>
<Serializable()> _
Public Class ListViewExSubItemCollection
    Inherits System.Collections.CollectionBase

    Private mOwnerItem As ListViewExItem

    Public Sub New(ByVal item As ListViewExItem)
        mOwnerItem = item
    End Sub

    Public ReadOnly Property OwnerItem() As ListViewExItem
        Get
            Return mOwnerItem
        End Get
    End Property


    Default Public Property Item(ByVal index As Integer) As ListViewExSubItem
        Get
            Item = CType(List(index), ListViewExSubItem)
        End Get
        Set(ByVal Value As ListViewExSubItem)
            List(index) = Value
        End Set
    End Property

    ''' <summary>
    ''' The handler is attached after the cell is in the list, then Changed is raised once for the
    ''' addition itself.
    ''' </summary>
    Public Function Add(ByVal value As ListViewExSubItem) As Integer
        Add = List.Add(value)
        AddHandler value.Changed, AddressOf OnChanged
        OnChanged(Me, New EventArgs())
    End Function

    Public Function Add(ByVal text As String) As ListViewExSubItem
        Dim t As New ListViewExSubItem()

        t.Text = text
        Add(t)
        Return t
    End Function

    ''' <summary>
    ''' Adds each cell one at a time, so Changed fires once per cell, not once for the batch.
    ''' </summary>
    Public Sub AddRange(ByVal values() As ListViewExSubItem)
        For Each v As ListViewExSubItem In values
            Add(v)
        Next
    End Sub

    Public Function IndexOf(ByVal value As ListViewExSubItem) As Integer
        Return List.IndexOf(value)
    End Function

    Public Sub Insert(ByVal index As Integer, ByVal value As ListViewExSubItem)
        List.Insert(index, value)
        AddHandler value.Changed, AddressOf OnChanged
        OnChanged(Me, New EventArgs())
    End Sub

    Public Sub Remove(ByVal value As ListViewExSubItem)
        List.Remove(value)
        ' Detaching stops edits to a removed cell from still raising this collection's Changed.
        RemoveHandler value.Changed, AddressOf OnChanged
        OnChanged(Me, New EventArgs())
    End Sub

    Public Function Contains(ByVal value As ListViewExSubItem) As Boolean
        ' If value is not of type ListViewExSubItem, this will return false.
        Contains = List.Contains(value)
    End Function

    Public Event Changed(ByVal sender As Object, ByVal e As EventArgs)

    Protected Friend Sub OnChanged(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent Changed(sender, e)
    End Sub
End Class

<Serializable()> _
<TypeConverter(GetType(ListViewExSubItemTypeConverter))> _
Public Class ListViewExSubItem

#Region "Properties"

    Private mText As String
    Public Property Text() As String
        Get
            Return mText
        End Get
        Set(ByVal Value As String)
            ' Changed fires only when the text actually differs, so setting the same text again is
            ' silent.
            If mText <> Value Then
                mText = Value
                OnChanged(Me, New EventArgs())
            End If
        End Set
    End Property

    Private mTag As Object
    Public Property Tag() As Object
        Get
            Return mTag
        End Get
        Set(ByVal Value As Object)
            If Not mTag Is Value Then
                mTag = Value
                OnChanged(Me, New EventArgs())
            End If
        End Set
    End Property

#End Region

#Region "Events"
    Public Event Changed(ByVal sender As Object, ByVal e As EventArgs)

    Protected Friend Sub OnChanged(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent Changed(sender, e)
    End Sub
#End Region

End Class

''' <summary>
''' Tells the designer serializer to rebuild a row with its parameterless constructor. The
''' descriptor is marked incomplete (False), so the row's properties and SubItems contents are
''' written out separately after construction.
''' </summary>
Public Class ListViewExItemTypeConverter
    Inherits TypeConverter

    Public Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destType As System.Type) As Boolean
        If destType Is GetType(InstanceDescriptor) Then
            Return True
        Else
            Return MyBase.CanConvertTo(context, destType)
        End If
    End Function

    Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destType As System.Type) As Object
        If destType Is GetType(InstanceDescriptor) Then
            If TypeOf value Is ListViewExItem Then
                Dim lvei As ListViewExItem = CType(value, ListViewExItem)
                Dim ci As ConstructorInfo = GetType(ListViewExItem).GetConstructor(New Type() {})
                Return New InstanceDescriptor(ci, New Object() {}, False)
            End If
        End If
        Return MyBase.ConvertTo(context, culture, value, destType)
    End Function
End Class


''' <summary>
''' Same scheme as the row converter: cells are rebuilt with their parameterless constructor and
''' their properties are written separately.
''' </summary>
Public Class ListViewExSubItemTypeConverter
    Inherits TypeConverter

    Public Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destType As System.Type) As Boolean
        If destType Is GetType(InstanceDescriptor) Then
            Return True
        Else
            Return MyBase.CanConvertTo(context, destType)
        End If
    End Function

    Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destType As System.Type) As Object
        If destType Is GetType(InstanceDescriptor) Then
            If TypeOf value Is ListViewExSubItem Then
                Dim lvei As ListViewExSubItem = CType(value, ListViewExSubItem)
                Dim ci As ConstructorInfo = GetType(ListViewExSubItem).GetConstructor(New Type() {})
                Return New InstanceDescriptor(ci, New Object() {}, False)
            End If
        End If
        Return MyBase.ConvertTo(context, culture, value, destType)
    End Function
End Class
