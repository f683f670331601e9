''' <summary>
''' Order of sibling nodes in FMerge_TreeListView.
''' </summary>
Public Enum SortType
    NoSort
    IDAscending
    IDDescending
    TextAscending
    TextDescending
End Enum

''' <summary>
''' Expanded makes DrawNodes draw a node's children below it with a minus box; Collapsed shows a
''' plus box when BoxShown.
''' </summary>
Public Enum NodeState
    Collapsed
    Expanded
End Enum

''' <summary>
''' Base of the drawn list views (FMerge_ListViewEx, FMerge_TreeListView): a column header, rows of
''' RowHeight pixels below it, and scroll bars once the rows (TotalHeight) or the columns do not
''' fit. A derived view paints its rows in DrawItems.
''' </summary>
Public Class FMerge_View
    Inherits System.Windows.Forms.Control

    ''' <summary>
    ''' Child controls whose Value is the scroll offset in pixels; GetColBounds subtracts the
    ''' horizontal one.
    ''' </summary>
    Protected WithEvents HScroll As New HScrollBar
    Protected WithEvents VScroll As New VScrollBar

    ''' <summary>
    ''' WithEvents so that the collection's Changed event lays out the scroll bars again.
    ''' </summary>
    Private WithEvents mColumns As New ColumnCollection
    Private mHeaderHeight As Integer = 20
    Private mRowHeight As Integer = 18
    Private mTotalHeight As Integer = 0
    Private mSelectedColor As Color = SystemColors.Highlight

    Public Sub New()
        MyBase.New()
        ' UserPaint with AllPaintingInWmPaint leaves all painting, background included, to
        ' OnPaint. ResizeRedraw repaints the whole control on resize, and Selectable lets
        ' OnMouseDown give it focus.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint Or ControlStyles.Selectable, True)
        Me.BackColor = SystemColors.Window
        HScroll.Visible = False
        VScroll.Visible = False
        Me.Controls.Add(HScroll)
        Me.Controls.Add(VScroll)
    End Sub

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Columns() As ColumnCollection
        Get
            Return mColumns
        End Get
    End Property

    Public Property HeaderHeight() As Integer
        Get
            Return mHeaderHeight
        End Get
        Set(ByVal Value As Integer)
            ' Only repaints; the scroll bars keep their layout until the next resize, column
            ' change or TotalHeight change.
            mHeaderHeight = Value
            Me.Invalidate()
        End Set
    End Property

    Public Property RowHeight() As Integer
        Get
            Return mRowHeight
        End Get
        Set(ByVal Value As Integer)
            mRowHeight = Value
            Me.Invalidate()
        End Set
    End Property

    Public Property SelectedColor() As Color
        Get
            Return mSelectedColor
        End Get
        Set(ByVal Value As Color)
            mSelectedColor = Value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Height of all rows together; it sets the range of the vertical scroll bar.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property TotalHeight() As Integer
        Get
            Return mTotalHeight
        End Get
        Set(ByVal Value As Integer)
            ' An unchanged value skips the layout, so a paint that sets the same total does not
            ' invalidate again and start another paint.
            If mTotalHeight <> Value Then
                mTotalHeight = Value
                LayoutScrollBars()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Column index's box in the header, with the horizontal scroll applied. An index past the
    ''' last column throws.
    ''' </summary>
    Protected Function GetColBounds(ByVal index As Integer) As Rectangle
        ' Sums the widths of the columns before index. For widths 100, 80 and 60 scrolled by 50,
        ' index 2 starts at 180 - 50 = 130 and is 60 wide.
        Dim x As Integer = 0
        For i As Integer = 0 To index - 1
            x += mColumns.Item(i).Width
        Next
        Return New Rectangle(x - HScroll.Value, 0, mColumns.Item(index).Width, mHeaderHeight)
    End Function

    Protected Function MouseInRect(ByVal e As MouseEventArgs, ByVal r As Rectangle) As Boolean
        Return r.Contains(e.X, e.Y)
    End Function

    ''' <summary>
    ''' Shortens text with "..." until it fits width pixels.
    ''' </summary>
    Protected Function ClipText(ByVal text As String, ByVal g As Graphics, ByVal width As Integer) As String
        If text Is Nothing Then Return ""
        If g.MeasureString(text, Me.Font).Width <= width Then Return text
        Dim s As String = text
        ' Drops one character per try. If even "..." alone does not fit, the loop empties s and
        ' only "..." is returned.
        Do While s.Length > 0 AndAlso g.MeasureString(s & "...", Me.Font).Width > width
            s = s.Substring(0, s.Length - 1)
        Loop
        Return s & "..."
    End Function

    Protected Overridable Sub DrawItems(ByVal g As Graphics, ByVal r As Rectangle)
    End Sub

    Private Sub DrawHeader(ByVal g As Graphics)
        g.FillRectangle(SystemBrushes.Control, 0, 0, Me.Width, mHeaderHeight)
        For i As Integer = 0 To mColumns.Count - 1
            Dim rc As Rectangle = GetColBounds(i)
            ControlPaint.DrawBorder3D(g, rc, Border3DStyle.RaisedInner)
            g.DrawString(ClipText(mColumns.Item(i).Text, g, rc.Width - 6), Me.Font, SystemBrushes.ControlText, rc.Left + 3, rc.Top + (mHeaderHeight - Me.Font.Height) \ 2)
        Next
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim g As Graphics = e.Graphics
        g.Clear(Me.BackColor)
        ' The rows area lies below the header, and the clip keeps a derived view's DrawItems from
        ' painting over it. r is empty when only the header needs repainting.
        Dim rows As New Rectangle(0, mHeaderHeight, Me.Width, Math.Max(0, Me.Height - mHeaderHeight))
        g.SetClip(rows)
        DrawItems(g, Rectangle.Intersect(e.ClipRectangle, rows))
        g.ResetClip()
        DrawHeader(g)
        ControlPaint.DrawBorder(g, Me.ClientRectangle, SystemColors.ControlDark, ButtonBorderStyle.Solid)
    End Sub

    Protected Overrides Sub OnFontChanged(ByVal e As EventArgs)
        MyBase.OnFontChanged(e)
        ' The heights follow the font: a font 13 pixels high gives rows of 17 and a header of 19.
        ' The fields are set directly, so there is one Invalidate and no scroll bar layout.
        mRowHeight = Me.Font.Height + 4
        mHeaderHeight = Me.Font.Height + 6
        Me.Invalidate()
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        ' Focus is taken on click so that wheel events reach OnMouseWheel.
        If Me.CanFocus Then Me.Focus()
    End Sub

    Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
        MyBase.OnMouseWheel(e)
        If VScroll.Visible Then
            ' Scrolls three rows per notch, upward for a positive Delta. The value is clamped to
            ' Maximum - LargeChange + 1, the highest a scroll bar can reach; with RowHeight 18, a
            ' Delta of -120 adds 54.
            VScroll.Value = Math.Max(VScroll.Minimum, Math.Min(VScroll.Maximum - VScroll.LargeChange + 1, VScroll.Value - Math.Sign(e.Delta) * mRowHeight * 3))
        End If
    End Sub

    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        MyBase.OnResize(e)
        LayoutScrollBars()
    End Sub

    Private Sub LayoutScrollBars()
        Dim colWidth As Integer = 0
        For i As Integer = 0 To mColumns.Count - 1
            colWidth += mColumns.Item(i).Width
        Next
        ' The vertical need is tested twice because a horizontal bar takes height from the rows.
        ' For example, a height of 200 and a header of 20 leave 180; a total of 170 needs no
        ' vertical bar until a 17-pixel horizontal bar cuts the area to 163.
        Dim rowsHeight As Integer = Me.Height - mHeaderHeight
        VScroll.Visible = mTotalHeight > rowsHeight
        HScroll.Visible = colWidth > Me.Width - If(VScroll.Visible, VScroll.Width, 0)
        If HScroll.Visible Then rowsHeight -= HScroll.Height
        VScroll.Visible = mTotalHeight > rowsHeight
        VScroll.SetBounds(Me.Width - VScroll.Width, mHeaderHeight, VScroll.Width, Math.Max(0, rowsHeight))
        HScroll.SetBounds(0, Me.Height - HScroll.Height, Me.Width - If(VScroll.Visible, VScroll.Width, 0), HScroll.Height)
        VScroll.SmallChange = mRowHeight
        ' LargeChange is the visible rows height and Maximum is the total, so the largest Value is
        ' total - visible + 1; 500 and 163 give 338.
        VScroll.LargeChange = Math.Max(1, rowsHeight)
        VScroll.Maximum = Math.Max(0, mTotalHeight)
        ' A hidden bar is reset so no content stays scrolled out of reach.
        If Not VScroll.Visible Then VScroll.Value = 0
        HScroll.LargeChange = Math.Max(1, Me.Width)
        HScroll.Maximum = Math.Max(0, colWidth)
        If Not HScroll.Visible Then HScroll.Value = 0
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Moving either bar repaints with the new offset.
    ''' </summary>
    Private Sub Scroll_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles HScroll.ValueChanged, VScroll.ValueChanged
        Me.Invalidate()
    End Sub

    Private Sub mColumns_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles mColumns.Changed
        LayoutScrollBars()
    End Sub

End Class
