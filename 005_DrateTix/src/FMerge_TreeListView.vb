' Provides a tree-shaped list control on FMerge_View that keeps a root NodeCollection owned by the
' control plus SelectedNodes and SelectedItems collections created with no owner. The constructor
' connects each collection's Changed event to a handler that re-raises it as a control event; node
' and node-selection changes also request a repaint. Painting resets a visible-row counter and
' hands the root collection to DrawNodes. Mouse presses are passed to the root collection's
' HitTest, and GetNodeBounds places each row by depth, drawn line count and scroll offsets.
Partial Public Class FMerge_TreeListView
    Inherits FMerge_View

    Sub New()
        MyBase.New()

        AddHandler Me.mNodes.Changed, AddressOf Me.OnNodesChanged
        AddHandler Me.mSelectedNodes.Changed, AddressOf Me.OnSelectedNodesChanged
        AddHandler Me.mSelectedItems.Changed, AddressOf Me.OnSelectedItemsChanged

        ' Runs the base font-change handling once at construction, even though the font has not
        ' changed.
        MyBase.OnFontChanged(New EventArgs())
    End Sub

#Region "Properties"
    ''' <summary>
    ''' Horizontal pixels per tree level; a node at depth d starts at Indent*(d+1), so depth 0
    ''' starts 19 pixels in.
    ''' </summary>
    Private mIndent As Integer = 19
    Public Property Indent() As Integer
        Get
            Return mIndent
        End Get
        Set(ByVal Value As Integer)
            mIndent = Value
        End Set
    End Property

    Private mSortType As SortType
    Public Property SortType() As SortType
        Get
            Return mSortType
        End Get
        Set(ByVal Value As SortType)
            ' The setting is passed on to the root collection before the repaint, so the next
            ' paint uses the new order.
            mSortType = Value
            Me.mNodes.SortType = mSortType
            Me.Invalidate()
        End Set
    End Property


    Private WithEvents mNodes As New NodeCollection(Me, Nothing)
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property Nodes() As NodeCollection
        Get
            Return mNodes
        End Get
    End Property

    Private WithEvents mSelectedNodes As New NodeCollection(Nothing, Nothing)
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property SelectedNodes() As NodeCollection
        Get
            Return mSelectedNodes
        End Get
    End Property

    Private WithEvents mSelectedItems As New ItemCollection(Nothing, Nothing)
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property SelectedItems() As ItemCollection
        Get
            Return mSelectedItems
        End Get
    End Property
#End Region


    ''' <summary>
    ''' Counter of rows painted, reset to zero at the start of every paint.
    ''' </summary>
    Private ViewableRows As Integer = 0

#Region "Overridden Functions"
    Protected Overrides Sub DrawItems(ByVal g As System.Drawing.Graphics, ByVal r As System.Drawing.Rectangle)
        Me.ViewableRows = 0
        DrawNodes(g, r, Me.mNodes)
    End Sub

    Private Sub DrawPlus(ByVal n As Node, ByVal g As System.Drawing.Graphics)
        g.DrawRectangle(SystemPens.ControlDark, n.BoxBounds)
        g.DrawLine(SystemPens.WindowText, n.BoxBounds.Left + 4, n.BoxBounds.Top + 2, n.BoxBounds.Left + 4, n.BoxBounds.Top + 6)
        g.DrawLine(SystemPens.WindowText, n.BoxBounds.Left + 2, n.BoxBounds.Top + 4, n.BoxBounds.Left + 6, n.BoxBounds.Top + 4)
    End Sub

    Private Sub DrawMinus(ByVal n As Node, ByVal g As System.Drawing.Graphics)
        g.DrawRectangle(SystemPens.ControlDark, n.BoxBounds)
        g.DrawLine(SystemPens.WindowText, n.BoxBounds.Left + 2, n.BoxBounds.Top + 4, n.BoxBounds.Left + 6, n.BoxBounds.Top + 4)
    End Sub

    ''' <summary>
    ''' Left edge is Indent*(Depth+1) less the horizontal scroll, and the width fills the rest of
    ''' column 0 less 1. With Indent 19 and depth 1 the left is 38, and with HeaderHeight 24,
    ''' RowHeight 20, two lines already drawn and no vertical scroll, the top is 24+1+40+1 = 66 and
    ''' the height is 18.
    ''' </summary>
    Private Function GetNodeBounds(ByVal n As Node, ByVal LinesDrawn As Integer) As Rectangle
        'The plus-minus boxes will measure 8x8.

        GetNodeBounds = New Rectangle( _
            mIndent * (n.Depth + 1) - HScroll.Value, _
            HeaderHeight + 1 + LinesDrawn * RowHeight - VScroll.Value + 1, _
            Columns.Item(0).Width - mIndent * (n.Depth + 1) - 1, _
            RowHeight - 2)

    End Function

    Private Sub DrawLines(ByVal n As Node, ByVal g As System.Drawing.Graphics)

    End Sub

    ''' <summary>
    ''' The selection collections are emptied before the node tree, then a repaint is requested.
    ''' </summary>
    Public Sub Clear()
        mSelectedNodes.Clear()
        mSelectedItems.Clear()
        mNodes.Clear()
        Invalidate()
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDown(e)
        mNodes.HitTest(e)
    End Sub

#End Region

#Region "Events"
    Public Event NodesChanged(ByVal sender As Object, ByVal e As EventArgs)

    Protected Friend Sub OnNodesChanged(ByVal sender As Object, ByVal e As EventArgs)
        Invalidate()
        RaiseEvent NodesChanged(sender, e)
    End Sub

    Public Event SelectedNodesChanged(ByVal sender As Object, ByVal e As EventArgs)
    Protected Friend Sub OnSelectedNodesChanged(ByVal sender As Object, ByVal e As EventArgs)
        Invalidate()
        RaiseEvent SelectedNodesChanged(sender, e)
    End Sub

    Public Event SelectedItemsChanged(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Unlike the node events, this raises no repaint.
    ''' </summary>
    Protected Friend Sub OnSelectedItemsChanged(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent SelectedItemsChanged(sender, e)
    End Sub

    Public Event BeforeExpand(ByVal n As Node, ByVal e As System.ComponentModel.CancelEventArgs)
    ''' <summary>
    ''' Handlers can set e.Cancel; the caller of this method reads it after the event returns.
    ''' </summary>
    Protected Friend Sub OnBeforeExpand(ByVal n As Node, ByVal e As System.ComponentModel.CancelEventArgs)
        RaiseEvent BeforeExpand(n, e)
    End Sub

    Public Event AfterExpand(ByVal n As Node, ByVal e As EventArgs)
    Protected Friend Sub OnAfterExpand(ByVal n As Node, ByVal e As EventArgs)
        RaiseEvent AfterExpand(n, e)
    End Sub
#End Region

End Class
