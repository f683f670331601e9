Partial Public Class FMerge_TreeListView

    ''' <summary>
    ''' Draws nodes one row each, in order, and the children of each expanded node below it. Each
    ''' node's and item's bounds are stored for the hit tests; column 0 holds the node text and
    ''' column J + 1 its item J.
    ''' </summary>
    Private Sub DrawNodes(ByVal g As System.Drawing.Graphics, ByVal r As System.Drawing.Rectangle, ByVal nodes As NodeCollection)
        ' Each recursion level makes and disposes its own brush.
        Dim selBrush As New SolidBrush(Me.SelectedColor)
        For idx As Integer = 0 To nodes.Count - 1
            Dim n As Node = nodes.Item(idx)
            ' ViewableRows counts every row passed so far across the whole recursion, drawn or
            ' not, so it must be zero before the outermost call. Bounds are stored even for rows
            ' outside r, so hit tests still find them.
            n.mBounds = GetNodeBounds(n, Me.ViewableRows)
            Me.ViewableRows += 1

            If n.mBounds.Bottom >= r.Top AndAlso n.mBounds.Top <= r.Bottom Then
                If n.Selected Then
                    g.FillRectangle(selBrush, n.mBounds)
                    g.DrawRectangle(SystemPens.Highlight, n.mBounds)
                End If
                g.DrawString(ClipText(n.Text, g, n.mBounds.Width), Me.Font, SystemBrushes.WindowText, n.mBounds.Left + 1, n.mBounds.Top + 1)
                If n.BoxShown Then
                    If n.State = NodeState.Expanded Then
                        DrawMinus(n, g)
                    Else
                        DrawPlus(n, g)
                    End If
                End If
            End If

            For J As Integer = 0 To n.Items.Count - 1
                Dim it As Item = n.Items.Item(J)
                Dim col As Rectangle
                ' GetColBounds throws past the last column; items beyond the columns are then
                ' neither drawn nor given new bounds.
                Try
                    col = GetColBounds(J + 1)
                Catch
                    Exit For
                End Try
                ' The item takes the node's row, inset one pixel on each side of its column.
                it.mBounds = New Rectangle(col.Left + 1, n.mBounds.Top, col.Width - 2, n.mBounds.Height)
                If it.mBounds.Bottom >= r.Top AndAlso it.mBounds.Top <= r.Bottom Then
                    If it.Selected Then g.FillRectangle(selBrush, it.mBounds)
                    g.DrawString(ClipText(it.Text, g, it.mBounds.Width), Me.Font, SystemBrushes.WindowText, it.mBounds.Left + 2, it.mBounds.Top + 1)
                End If
            Next

            ' Children of a collapsed node get no new bounds and add no rows.
            If n.State = NodeState.Expanded Then DrawNodes(g, r, n.Nodes)
        Next
        selBrush.Dispose()
        ' Only the outermost call sets the total; for example, 10 rows of 18 pixels give 180. An
        ' unchanged total does not lay out the scroll bars again.
        If nodes Is Me.mNodes Then Me.TotalHeight = Me.ViewableRows * Me.RowHeight
    End Sub

End Class
