''' <summary>
''' Popup lookup form that shows the rows of dsetQuerry.Tables(0) in dgvLookUp one page at a time
''' and hands the row the user picks back through public fields. Each page's rows are chosen by a
''' RowNo column. The caller fills the public fields (dsetQuerry, intRowPerPage, strColumnName,
''' sExistingDataRowNo and the others) and then loads the grid through lblShow_Click, which F2 also
''' runs. The navigation buttons and keys move intCurrentPage and rebuild the page with refreshDg,
''' or with refreshDGWithText over dtblFilter when blnText is True. Typing in the grid filters the
''' bound table's DefaultView. Tag records how the form closed ("CellDoubleClick", "label click" or
''' "Deactivate"), and WndProc lets the user resize the window from any edge.
''' </summary>
Public Class FMerge_LookUpDGV
    ''' <summary>
    ''' strColumnName names the grid column whose value is copied into strColumnsData when a row is
    ''' picked; strColumnsData becomes "" when that cell holds DBNull.
    ''' </summary>
    Public strColumnName, strColumnsData As String
    ''' <summary>
    ''' When StarRankingField is non-empty, CountDGVWidth gives the leftover width to the
    ''' next-to-last counted visible column instead of the last one.
    ''' </summary>
    Public StarRankingField As String
    ''' <summary>
    ''' RowNo value of a row to preselect after lblShow_Click loads the grid; an empty string skips
    ''' the search.
    ''' </summary>
    Public sExistingDataRowNo As String
#Region "Paging"
    ''' <summary>
    ''' intRowNumber is the total row count, intPageNumber the page count, intCurrentPage the
    ''' 1-based page shown, and intMaxRow/intMinRow the RowNo bounds of that page.
    ''' </summary>
    Public intRowNumber, intPageNumber, intCurrentPage, intMaxRow, intRowPerPage As Integer
    ''' <summary>
    ''' Set to True only by lblAdd_Click, so the caller can tell that close apart from a pick.
    ''' </summary>
    Public blnLblClick As Boolean = False
    Private intMinRow As Integer
    ''' <summary>
    ''' Rows picked by the last page query; they are copied into a new table rather than bound
    ''' directly.
    ''' </summary>
    Public dr As DataRow()
    Public dsetQuerry As DataSet
    ''' <summary>
    ''' Rows that madeDataTable and bindDG copy; both read element 0 to size the columns, so the
    ''' array must hold at least one row.
    ''' </summary>
    Public drWithText As DataRow()
    ''' <summary>
    ''' Must exist and have no columns before madeDataTable runs, because columns are added and then
    ''' addressed by position from 0.
    ''' </summary>
    Public dtblFilter As DataTable
    ''' <summary>
    ''' Chooses the source that paging reads: False means dsetQuerry.Tables(0), True means
    ''' dtblFilter.
    ''' </summary>
    Public blnText As Boolean
    ''' <summary>
    ''' A pick fills both arrays with the same RowNo selection from the grid's bound table.
    ''' </summary>
    Public drHidden, drHidden2 As DataRow()
    ''' <summary>
    ''' True while lblFilter holds typed text, so the next key appends to it instead of starting
    ''' over.
    ''' </summary>
    Private bFilter As Boolean
    ''' <summary>
    ''' While True, ResizeEnd leaves column widths alone.
    ''' </summary>
    Public blnIsBtnClick As Boolean
#End Region

    ''' <summary>
    ''' Windows non-client hit-test message and the result codes that WndProc returns for points
    ''' near the form's edges and corners.
    ''' </summary>
    Private Const WM_NCHITTEST = &H84
    Private Const HTCAPTION = 2
    Private Const HTLEFT = 10
    Private Const HTRIGHT = 11
    Private Const HTTOP = 12
    Private Const HTTOPLEFT = 13
    Private Const HTTOPRIGHT = 14
    Private Const HTBOTTOM = 15
    Private Const HTBOTTOMLEFT = 16
    Private Const HTBOTTOMRIGHT = 17

    'Normal
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Tag is left as it was, so the caller sees no pick here.
        Me.Close()
    End Sub
#Region "Paging"
    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click

        ' No bound check here; this relies on enableOrDisableBtn having disabled btnNext on the
        ' last page. The button state is updated before the grid is rebuilt.
        intCurrentPage = intCurrentPage + 1
        enableOrDisableBtn()
        If blnText = False Then
            refreshDg()
        Else
            refreshDGWithText()
        End If

    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        ' Relies on btnBack being disabled on page 1, so the page never drops below 1.
        intCurrentPage = intCurrentPage - 1
        enableOrDisableBtn()
        If blnText = False Then
            refreshDg()
        Else
            refreshDGWithText()
        End If
    End Sub

    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst.Click
        ' Jumps to page 1 and then rebuilds from the source that blnText selects, just as the
        ' other navigation buttons do.
        intCurrentPage = 1
        enableOrDisableBtn()
        If blnText = False Then
            refreshDg()
        Else
            refreshDGWithText()
        End If
    End Sub

    Private Sub btnLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLast.Click
        ' intPageNumber must already have been set by lblShow_Click, or by the caller for filtered
        ' paging.
        intCurrentPage = intPageNumber
        enableOrDisableBtn()
        If blnText = False Then
            refreshDg()
        Else
            refreshDGWithText()
        End If
    End Sub

    ''' <summary>
    ''' Sets the four navigation buttons from the current page. The last page is tested first, so it
    ''' allows only Back/First. Page 1 allows only Next/Last, and any middle page enables all four.
    ''' </summary>
    Private Sub enableOrDisableBtn()
        If intCurrentPage = intPageNumber Then
            btnNext.Enabled = False
            btnLast.Enabled = False
            btnBack.Enabled = True
            btnFirst.Enabled = True
        ElseIf intCurrentPage = 1 Then
            btnBack.Enabled = False
            btnFirst.Enabled = False
            btnNext.Enabled = True
            btnLast.Enabled = True
        Else
            btnBack.Enabled = True
            btnFirst.Enabled = True
            btnNext.Enabled = True
            btnLast.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the unfiltered table, showing only the rows whose RowNo falls on
    ''' intCurrentPage.
    ''' </summary>
    Sub refreshDg()
        Try

            ' Example: with 20 rows per page on page 3, intMaxRow is 60 and intMinRow is 41, so
            ' rows 41 to 60 are shown. Page 1 uses only the upper bound and the last page only the
            ' lower bound, so RowNo must run 1, 2, 3… for every page to hold intRowPerPage rows.
            intMaxRow = intRowPerPage * intCurrentPage
            intMinRow = intMaxRow - (intRowPerPage - 1)
            If intCurrentPage = 1 Then
                ' The numbers are concatenated into DataTable.Select filter text; the table must
                ' contain a RowNo column.
                dr = dsetQuerry.Tables(0).Select("RowNo <=" & intMaxRow)
            ElseIf intCurrentPage <> intPageNumber Then
                dr = dsetQuerry.Tables(0).Select("RowNo >= " & intMinRow & " AND RowNo <=" & intMaxRow)
            Else
                dr = dsetQuerry.Tables(0).Select("RowNo >= " & intMinRow)
            End If
            ' A fresh table holding copies of just this page's rows becomes the grid's DataSource,
            ' replacing the previous page.
            Dim dtb As New DataTable
            Dim drW, drC As Integer
            dtb.Columns.Clear()
            ' When no rows fall in the range, the sub returns and the grid keeps showing its
            ' previous data.
            If dr.Length = 0 Then
                Exit Sub
            End If
            drW = dr(0).ItemArray.Length
            With dtb
                For drC = 0 To drW - 1
                    .Columns.Add()
                    ' Column types and names are taken by position from dsetQuerry.Tables(0), so
                    ' the row layout must match that table's column order.
                    .Columns(drC).DataType = dsetQuerry.Tables(0).Columns(drC).DataType
                    .Columns(drC).ColumnName = dsetQuerry.Tables(0).Columns(drC).ColumnName
                Next
                ' drW is reused as the row index once the column loop no longer needs the width.
                For drW = 0 To dr.Length - 1
                    .Rows.Add()
                    For drC = 0 To .Columns.Count - 1
                        .Rows(drW)(drC) = dr(drW).ItemArray(drC)
                    Next
                Next
            End With
            dgvLookUp.DataSource = dtb

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Copies drWithText into dtblFilter and then renumbers RowNo 1..n, so that refreshDGWithText's
    ''' page ranges walk the filtered rows without gaps.
    ''' </summary>
    Sub madeDataTable()
        Dim x As Integer = 0
        Dim drW As Integer = drWithText(0).ItemArray.Length
        Dim y As Integer
        With dtblFilter
            For x = 0 To drW - 1
                .Columns.Add()
                ' Types and names come from dsetQuerry.Tables(0) by position, so drWithText rows
                ' must have that table's column layout.
                .Columns(x).DataType = dsetQuerry.Tables(0).Columns(x).DataType
                .Columns(x).ColumnName = dsetQuerry.Tables(0).Columns(x).ColumnName
            Next
            For x = 0 To drWithText.Length - 1
                .Rows.Add()
                For y = 0 To .Columns.Count - 1
                    .Rows(x)(y) = drWithText(x).ItemArray(y)
                Next
            Next
            For x = 0 To .Rows.Count - 1
                ' Example: filtered rows that had RowNo 4, 9 and 15 become 1, 2 and 3. The table
                ' must have a column named RowNo.
                .Rows(x)("RowNo") = x + 1
            Next
        End With
    End Sub

    ''' <summary>
    ''' Same page arithmetic as refreshDg, but over dtblFilter and without a Try block or an
    ''' empty-page check: dr(0) needs at least one row in the range.
    ''' </summary>
    Sub refreshDGWithText()
        intMaxRow = intRowPerPage * intCurrentPage
        intMinRow = intMaxRow - (intRowPerPage - 1)
        If intCurrentPage = 1 Then
            dr = dtblFilter.Select("RowNo <=" & intMaxRow)
        ElseIf intCurrentPage <> intPageNumber Then
            dr = dtblFilter.Select("RowNo >= " & intMinRow & " AND RowNo <=" & intMaxRow)
        Else
            dr = dtblFilter.Select("RowNo >= " & intMinRow)
        End If
        Dim dtb As New DataTable
        Dim x, y As Integer
        dtb.Columns.Clear()
        Dim drW, drC As Integer
        ' Column types and names again come from dsetQuerry.Tables(0) by position, which matches
        ' how madeDataTable built dtblFilter.
        drW = dr(0).ItemArray.Length
        With dtb
            For x = 0 To drW - 1
                .Columns.Add()
                .Columns(x).DataType = dsetQuerry.Tables(0).Columns(x).DataType
                .Columns(x).ColumnName = dsetQuerry.Tables(0).Columns(x).ColumnName
            Next
            For drW = 0 To dr.Length - 1
                .Rows.Add()
                For drC = 0 To .Columns.Count - 1
                    .Rows(drW)(drC) = dr(drW).ItemArray(drC)
                Next
            Next
        End With
        dgvLookUp.DataSource = dtb
    End Sub


    ''' <summary>
    ''' Shows every row of drWithText at once, with no paging. An exception, including one from an
    ''' empty drWithText, leaves the grid unchanged.
    ''' </summary>
    Sub bindDG()
        Try
            Dim dtb As New DataTable
            Dim x As Integer
            dtb.Columns.Clear()
            Dim drW, drC As Integer
            drW = drWithText(0).ItemArray.Length
            With dtb
                For x = 0 To drW - 1
                    .Columns.Add()
                    .Columns(x).DataType = dsetQuerry.Tables(0).Columns(x).DataType
                    .Columns(x).ColumnName = dsetQuerry.Tables(0).Columns(x).ColumnName
                Next
                For x = 0 To drWithText.Length - 1
                    .Rows.Add()
                    For drC = 0 To .Columns.Count - 1
                        .Rows(x)(drC) = drWithText(x).ItemArray(drC)
                    Next
                Next
            End With
            dgvLookUp.DataSource = dtb
        Catch ex As Exception

        End Try
    End Sub



    ''' <summary>
    ''' Loads the grid; F2 runs it again. Example: 45 rows at 20 per page gives Math.Ceiling(2.25) =
    ''' 3 pages. When intRowPerPage is 0 or less there is a single page.
    ''' </summary>
    Private Sub lblShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblShow.Click
        intRowNumber = dsetQuerry.Tables(0).Rows.Count
        If intRowPerPage > 0 Then
            ' Math.Ceiling returns a Double, which is converted to Integer on assignment.
            intPageNumber = Math.Ceiling(intRowNumber / intRowPerPage)
        Else
            intPageNumber = 1
        End If

        ' The paged path resets blnText to False and goes back to page 1 of the unfiltered table.
        ' The single-page path binds Tables(0) itself and leaves blnText and intCurrentPage as
        ' they were.
        If intPageNumber > 1 Then
            btnNext.Enabled = True
            btnLast.Enabled = True
            btnBack.Enabled = False
            btnFirst.Enabled = False
            blnText = False
            intCurrentPage = 1
            refreshDg()
        Else
            btnNext.Enabled = False
            btnBack.Enabled = False
            btnFirst.Enabled = False
            btnLast.Enabled = False
            ' Because the source table is bound directly, later typed filters change its
            ' DefaultView.RowFilter.
            dgvLookUp.DataSource = dsetQuerry.Tables(0)
        End If

        ' Only rows now in the grid are searched, which on a paged table means the first page. The
        ' cell value is compared with the string by loose conversion.
        If sExistingDataRowNo <> "" Then
            If dgvLookUp.Rows.Count > 0 Then
                Dim Row, Col As Integer
                For Row = 0 To dgvLookUp.Rows.Count - 1
                    If dgvLookUp.Rows(Row).Cells("RowNo").Value = sExistingDataRowNo Then
                        Col = 0
                        dgvLookUp.ClearSelection()
                        ' CurrentCell cannot be set to a cell in a hidden column, so the first
                        ' visible column of the matching row is used.
                        For VisibleCol As Integer = 0 To dgvLookUp.Columns.Count - 1
                            If dgvLookUp.Columns(VisibleCol).Visible Then
                                Col = VisibleCol
                                Exit For
                            End If
                        Next
                        dgvLookUp.CurrentCell = dgvLookUp.Rows(Row).Cells(Col)
                        dgvLookUp.Rows(Row).Selected = True
                        Exit For
                    End If
                Next Row
            End If
        End If
    End Sub
#End Region
#Region "FormsControl"
    ''' <summary>
    ''' Closes only when Tag is "Activate". Switching Tag first means this runs once, and a Tag
    ''' already set by a pick or by lblAdd is not overwritten.
    ''' </summary>
    Private Sub FMerge_LookUpDGV_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        If Me.Tag = "Activate" Then
            Me.Tag = "Deactivate"
            Me.Close()
        End If
    End Sub

    Private Sub FMerge_LookUpDGV_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            e.Handled = True
            ' Escape goes through the Deactivate handler, so it closes the form only while Tag is
            ' "Activate".
            FMerge_LookUpDGV_Deactivate(Nothing, Nothing)
        End If
        If e.KeyCode = Keys.F2 Then
            e.Handled = True
            lblShow_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub FMerge_LookUpDGV_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        ' Same rule as Deactivate: leaving the form closes it only from the "Activate" state.
        If Me.Tag = "Activate" Then
            Me.Tag = "Deactivate"
            Me.Close()
        End If
    End Sub
#End Region
    Private Sub FMerge_LookUpDGV_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Starts with an empty filter label; dgvLookUp_KeyDown fills it as the user types.
        lblFilter.Text = ""
    End Sub

    ''' <summary>
    ''' Stretches the grid to the form's width and sets the last column's minimum width to the
    ''' remaining gap. Example: a 500-pixel form whose other columns total 380 gives the last column
    ''' a 120-pixel minimum, applied only when the gap exceeds 2.
    ''' </summary>
    Private Sub FMerge_LookUpDGV_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            dgvLookUp.Width = Me.Width
            Dim minColWidth As Double = 0
            For i As Integer = 0 To dgvLookUp.Columns.Count - 2
                minColWidth += dgvLookUp.Columns(i).Width
            Next
            If ((Me.Width - minColWidth) > 2) AndAlso (dgvLookUp.Columns.Count > 0) Then
                dgvLookUp.Columns(dgvLookUp.Columns.Count - 1).MinimumWidth = Me.Width - minColWidth
            End If
            ' Passing Nothing makes dgvLookUp_CellPainting return at once; the repaint itself
            ' comes from Me.Refresh.
            dgvLookUp_CellPainting(sender, Nothing)
            Me.Refresh()
        Catch ex As Exception

        Finally

        End Try
    End Sub

    Private Sub FMerge_LookUpDGV_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        Try
            If blnIsBtnClick = False Then
                ' Column widths are recomputed only once the drag ends, not on every Resize event.
                CountDGVWidth()
                dgvLookUp_CellPainting(sender, Nothing)
                Me.Refresh()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Answers WM_NCHITTEST so that a point within 5 pixels of an edge reports as that border,
    ''' which lets Windows resize the form from there. Corners are tested before plain edges, so a
    ''' point near two edges resizes diagonally.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Try
            If m.Msg = WM_NCHITTEST Then
                ' LParam carries the cursor's screen position packed as X in the low word and Y in
                ' the high word, which is the form that Point(Integer) unpacks; PointToClient then
                ' makes it form-relative.
                Dim p As New Point(m.LParam.ToInt32)
                p = Me.PointToClient(p)

                If p.X < 5 AndAlso p.Y < 5 Then
                    m.Result = New IntPtr(HTTOPLEFT)
                ElseIf p.X > Me.Width - 5 AndAlso p.Y < 5 Then
                    m.Result = New IntPtr(HTTOPRIGHT)
                ElseIf p.Y < 5 Then
                    m.Result = New IntPtr(HTTOP)
                ElseIf p.X < 5 AndAlso p.Y > Me.Height - 5 Then
                    m.Result = New IntPtr(HTBOTTOMLEFT)
                ElseIf p.X > Me.Width - 5 AndAlso p.Y > Me.Height - 5 Then
                    m.Result = New IntPtr(HTBOTTOMRIGHT)
                ElseIf p.Y > Me.Height - 5 Then
                    m.Result = New IntPtr(HTBOTTOM)
                ElseIf p.X < 5 Then
                    m.Result = New IntPtr(HTLEFT)
                ElseIf p.X > Me.Width - 5 Then
                    m.Result = New IntPtr(HTRIGHT)
                Else
                    ' Interior points get default handling, and Exit Sub keeps the base method
                    ' from running a second time.
                    MyBase.WndProc(m)
                End If
                Exit Sub
            End If

            MyBase.WndProc(m)
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Completes a pick: copies the strColumnName cell, selects the matching row by RowNo, sets Tag
    ''' and closes. The Enter key also calls it with Nothing, since the arguments are never read. If
    ''' there is no current row, the exception is swallowed and the form stays open.
    ''' </summary>
    Private Sub dgvLookUp_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvLookUp.CellDoubleClick
        Try
            With dgvLookUp
                ' Select is resolved at run time against DataSource, which is a DataTable in every
                ' binding path of this form.
                strColumnsData = If(IsDBNull(.CurrentRow.Cells(strColumnName).Value), "", .CurrentRow.Cells(strColumnName).Value)

                'To get the selected information only
                drHidden = .DataSource.Select("RowNo = " & .CurrentRow.Cells("RowNo").Value)
                drHidden2 = .DataSource.Select("RowNo = " & .CurrentRow.Cells("RowNo").Value)

            End With

            Me.Tag = "CellDoubleClick"
            Me.Close()
        Catch ex As Exception

        End Try
    End Sub




    ''' <summary>
    ''' Paints only column-header cells (RowIndex -1): the header image, centered text and an
    ''' outline. Data cells keep default painting because e.Handled stays False for them. The resize
    ''' handlers call it with Nothing, and it then returns.
    ''' </summary>
    Private Sub dgvLookUp_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles dgvLookUp.CellPainting
        Try
            If IsNothing(e) Then
                Return
            End If
            With dgvLookUp
                If e.RowIndex = -1 Then
                    Dim p_Header As Drawing.Image = My.Resources.Header
                    ' Index 1 selects the image's first frame, so the source strip starts at X =
                    ' 0.
                    TekenAchtergrond(e.Graphics, p_Header, e.CellBounds, 1)
                    Dim sizeText As SizeF
                    Dim fmt As New StringFormat()
                    fmt.HotkeyPrefix = Drawing.Text.HotkeyPrefix.Show
                    sizeText = e.Graphics.MeasureString(CStr(e.Value), .Font, New SizeF(e.CellBounds.Width, e.CellBounds.Height), fmt)
                    Dim sizVraag As Size = Size.Empty
                    ' The measured text size is rounded up so the centered rectangle is never
                    ' narrower than the text.
                    sizVraag = Size.Ceiling(sizeText)
                    e.CellBounds.Inflate(-4, -4)
                    Dim r As Rectangle = e.CellBounds
                    ' The rectangle is shrunk to the text size and centered in both directions;
                    ' see HAlignWithin and VAlignWithin.
                    r = HAlignWithin(sizVraag, r, ContentAlignment.MiddleCenter)
                    r = VAlignWithin(sizVraag, r, ContentAlignment.MiddleCenter)
                    Dim fStringFormat As New StringFormat()
                    fStringFormat.HotkeyPrefix = Drawing.Text.HotkeyPrefix.Show
                    Dim myBrush As New SolidBrush(Color.FromArgb(21, 66, 139))
                    e.Graphics.DrawString(CStr(e.Value), .Font, myBrush, r, fStringFormat)
                    myBrush.Dispose()
                    fStringFormat.Dispose()
                    fmt.Dispose()
                    ' The header image is fetched again for each painted header cell, so it is
                    ' disposed here along with the brush and formats.
                    If p_Header IsNot Nothing Then p_Header.Dispose()

                    ' The outline is shifted 1 pixel left and made 1 pixel shorter than the cell.
                    Dim newRect As New Rectangle(e.CellBounds.X - 1, e.CellBounds.Y, e.CellBounds.Width, e.CellBounds.Height - 1)
                    e.Graphics.DrawRectangle(Pens.LightSlateGray, newRect)
                    ' Marking the event handled stops the grid from painting its default header
                    ' over this one.
                    e.Handled = True

                End If
            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The first block maps navigation keys: Enter picks, Tab goes to the next page, Home to the
    ''' first, End to the last, and PageUp/PageDown are left to the grid. The Try block then handles
    ''' type-to-filter on the bound table.
    ''' </summary>
    Private Sub dgvLookUp_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvLookUp.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            dgvLookUp_CellDoubleClick(Nothing, Nothing)
        ElseIf e.KeyCode = Keys.Tab Then
            e.Handled = True
            ' The guards keep the page inside 1..intPageNumber, and they do nothing when no page
            ' count has been set.
            If intPageNumber > 0 And intCurrentPage < intPageNumber Then
                btnNext_Click(Nothing, Nothing)
            End If
        ElseIf e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.PageDown Then
            'GET PAGE UP AND PAGE DOWN KEY AS WELL
            e.Handled = False
        ElseIf e.KeyCode = Keys.Home Then
            e.Handled = True
            If intPageNumber > 0 And intCurrentPage > 1 Then
                btnFirst_Click(Nothing, Nothing)
            End If
        ElseIf e.KeyCode = Keys.End Then
            e.Handled = True
            If intPageNumber > 0 And intCurrentPage < intPageNumber Then
                btnLast_Click(Nothing, Nothing)
            End If
        End If
        Try
            Me.Cursor = Cursors.WaitCursor
            If Char.IsLetterOrDigit((e.ToString)) Then
                Select Case e.KeyCode
                    ' Arrow keys leave at once, so moving through the grid never touches the
                    ' filter. The Finally block still restores the cursor.
                    Case Keys.Up, Keys.Down, Keys.Left, Keys.Right
                        Exit Sub
                    Case Else
                        If e.KeyCode = Keys.Enter Then
                            dgvLookUp_CellDoubleClick(Nothing, Nothing)
                        ElseIf e.KeyCode = Keys.F2 Then
                            ' F2 in the grid drops the typed filter and clears RowFilter on the
                            ' bound table.
                            bFilter = False
                            lblFilter.Text = ""
                            lblFilter.Visible = False
                            Dim dt As DataTable
                            dt = CType(dgvLookUp.DataSource, DataTable)
                            dt.DefaultView.RowFilter = ""
                            dgvLookUp.DataSource = dt
                        ElseIf e.KeyCode = Keys.PageUp OrElse e.KeyCode = Keys.PageDown Then
                            Exit Sub
                        Else
                            ' Letter and top-row digit keys map to their characters through Chr
                            ' (Keys.A = 65 gives "A"). NumPad1–9 (97–105) come out as 'a'–'i' and
                            ' pass as letters, while NumPad0 (96) does not, hence the explicit
                            ' test. With a modifier held, KeyData includes its bit (Shift adds
                            ' 65536), which is beyond Chr's range, so the Catch ends the handler.
                            If Char.IsLetterOrDigit(Chr(e.KeyData)) Or e.KeyData = Keys.NumPad0 Then
                                If bFilter = False Then
                                    lblFilter.Text = ""
                                End If
                                Dim fildex As Integer
                                lblFilter.Visible = True
                                ' Numpad keys are turned into their digits here, so the filter
                                ' text holds "1" rather than the 'a' produced by Chr.
                                If e.KeyData = Keys.NumPad0 Or e.KeyData = Keys.NumPad1 _
                                Or e.KeyData = Keys.NumPad2 Or e.KeyData = Keys.NumPad3 _
                                Or e.KeyData = Keys.NumPad4 Or e.KeyData = Keys.NumPad5 _
                                Or e.KeyData = Keys.NumPad6 Or e.KeyData = Keys.NumPad7 _
                                Or e.KeyData = Keys.NumPad8 Or e.KeyData = Keys.NumPad9 Then
                                    Select Case e.KeyData
                                        Case Keys.NumPad0
                                            lblFilter.Text = lblFilter.Text & "0"
                                        Case Keys.NumPad1
                                            lblFilter.Text = lblFilter.Text & "1"
                                        Case Keys.NumPad2
                                            lblFilter.Text = lblFilter.Text & "2"
                                        Case Keys.NumPad3
                                            lblFilter.Text = lblFilter.Text & "3"
                                        Case Keys.NumPad4
                                            lblFilter.Text = lblFilter.Text & "4"
                                        Case Keys.NumPad5
                                            lblFilter.Text = lblFilter.Text & "5"
                                        Case Keys.NumPad6
                                            lblFilter.Text = lblFilter.Text & "6"
                                        Case Keys.NumPad7
                                            lblFilter.Text = lblFilter.Text & "7"
                                        Case Keys.NumPad8
                                            lblFilter.Text = lblFilter.Text & "8"
                                        Case Keys.NumPad9
                                            lblFilter.Text = lblFilter.Text & "9"
                                    End Select

                                Else
                                    lblFilter.Text = lblFilter.Text & Chr(e.KeyData)
                                End If
                                lblFilter.Width = Len(lblFilter.Text)
                                bFilter = True
                                Dim dtw As DataTable
                                dtw = CType(dgvLookUp.DataSource, DataTable)
                                ' Table columns 1 through Count-2 are tried in order, skipping the
                                ' first and last. A grid column's index is assumed to match the
                                ' table column's, and the first visible column whose filter leaves
                                ' any rows is kept. If none matches, the filter from the last
                                ' column tried stays in place.
                                For fildex = 1 To dtw.Columns.Count - 2

                                    If dgvLookUp.Columns(fildex).Visible Then
                                        If dtw.Columns(fildex).DataType.Equals(GetType(System.String)) Then
                                            ' Substring match, for example "[Name] Like '%AB%'".
                                            ' Only letters and digits ever reach lblFilter, so the
                                            ' text needs no quoting.
                                            dtw.DefaultView.RowFilter = "[" & dtw.Columns(fildex).ColumnName & "] Like '%" & lblFilter.Text & "%'"
                                        ElseIf System.Type.GetTypeCode(dtw.Columns(fildex).DataType) >= TypeCode.SByte AndAlso System.Type.GetTypeCode(dtw.Columns(fildex).DataType) <= TypeCode.Decimal AndAlso (Char.IsNumber(Chr(e.KeyData)) Or _
                                                                                                e.KeyData = Keys.NumPad0 Or e.KeyData = Keys.NumPad1 Or _
                                                                                                e.KeyData = Keys.NumPad2 Or e.KeyData = Keys.NumPad3 Or _
                                                                                                e.KeyData = Keys.NumPad4 Or e.KeyData = Keys.NumPad5 Or _
                                                                                                e.KeyData = Keys.NumPad6 Or e.KeyData = Keys.NumPad7 Or _
                                                                                                e.KeyData = Keys.NumPad8 Or e.KeyData = Keys.NumPad9) Then
                                            ' Numeric columns are filtered only when this key is a
                                            ' digit, keeping values at or above the typed number.
                                            ' Example: typed "12" gives "Qty >= 12".
                                            dtw.DefaultView.RowFilter = "" & dtw.Columns(fildex).ColumnName & " >= " & lblFilter.Text & ""

                                        End If
                                        ' DefaultView.Count reflects the RowFilter just set, so
                                        ' this stops at the first column that matches anything.
                                        If dtw.DefaultView.Count > 0 Then
                                            dgvLookUp.DataSource = dtw
                                            Exit Sub
                                        End If

                                    End If


                                Next
                            Else
                                ' Any other key, such as Backspace, clears the whole typed filter
                                ' rather than removing one character.
                                bFilter = False
                                lblFilter.Text = ""
                                lblFilter.Visible = False
                                Dim dt As DataTable
                                dt = CType(dgvLookUp.DataSource, DataTable)
                                dt.DefaultView.RowFilter = ""
                                dgvLookUp.DataSource = dt
                            End If
                        End If
                End Select
            End If
            Exit Sub
        Catch ex As Exception

        Finally
            ' Runs on every path, including the Exit Sub calls inside the Try block, so the wait
            ' cursor never stays on.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#Region "MethodToDraw."
    ''' <summary>
    ''' Draws one frame of a strip image scaled into r, choosing one of four layouts by whether r is
    ''' taller and/or wider than the image. The frame's source X is (index-1)*obj.Width. rcBorders
    ''' is all zeros, so border pieces have no size and only the fill piece of each layout paints,
    ''' stretching the frame over r.
    ''' </summary>
    Private Sub TekenAchtergrond(ByVal g As Graphics, ByVal obj As Image, _
             ByVal r As Rectangle, ByVal index As Integer)

        If obj Is Nothing Then Exit Sub

        '--Need to find left and right borders size
        Dim intWidth As Integer = obj.Width   'Strip is divided in three like A|B|A
        Dim rcBorders As Rectangle = Rectangle.FromLTRB(0, 0, 0, 0)

        Dim rcSource As New Rectangle

        Dim rcDest As New Rectangle

        Dim sourceX As Integer = CInt((index - 1) * intWidth)
        Dim sourceY As Integer = 0

        Dim destX As Integer = r.Left
        Dim destY As Integer = r.Top

        ' Example: a 100x24 header cell with a 10x20 image is both taller and wider, so it takes
        ' the last branch, where only the middle piece has size.
        If r.Height > obj.Height AndAlso r.Width <= intWidth Then

            rcSource = New Rectangle(sourceX, sourceY, intWidth, rcBorders.Top)
            rcDest = New Rectangle(destX, destY, r.Width, rcBorders.Top)
            'upper part
            g.DrawImage(obj, rcDest, rcSource, GraphicsUnit.Pixel)
            rcSource = New Rectangle(sourceX, sourceY + rcBorders.Top, intWidth, obj.Height - (rcBorders.Top - rcBorders.Bottom))
            rcDest = New Rectangle(destX, destY + rcBorders.Top, r.Width, r.Height - (rcBorders.Top - rcBorders.Bottom))
            If rcBorders.Top + rcBorders.Bottom = 0 Then
                ' With no borders, the fill's source height is trimmed by one pixel.
                rcSource.Height = rcSource.Height - 1
            End If
            'fill
            g.DrawImage(obj, rcDest, rcSource, GraphicsUnit.Pixel)
            'bottom parts
            rcSource = New Rectangle(sourceX, sourceY + (obj.Height - rcBorders.Bottom), intWidth, rcBorders.Bottom)
            rcDest = New Rectangle(destX, destY + (r.Height - rcBorders.Bottom), r.Width, rcBorders.Bottom)
            g.DrawImage(obj, rcDest, rcSource, GraphicsUnit.Pixel)
        ElseIf r.Height <= obj.Height AndAlso r.Width > intWidth Then
            rcSource = New Rectangle(sourceX, sourceY, rcBorders.Left, obj.Height)
            rcDest = New Rectangle(destX, destY, rcBorders.Left, r.Height)
            g.DrawImage(obj, rcDest, rcSource, GraphicsUnit.Pixel)
            'Fill space horizontally (in the center) 
            rcSource = New Rectangle(sourceX + rcBorders.Left, sourceY, intWidth - (rcBorders.Left - rcBorders.Right), obj.Height)
            rcDest = New Rectangle(destX + rcBorders.Left, destY, r.Width - (rcBorders.Left - rcBorders.Right), r.Height)
            g.DrawImage(obj, rcDest, rcSource, GraphicsUnit.Pixel)
            'Fill right part
            rcSource = New Rectangle(sourceX + (intWidth - rcBorders.Right), sourceY, rcBorders.Right, obj.Height)
            rcDest = New Rectangle(destX + (r.Width - rcBorders.Right), destY, rcBorders.Right, r.Height)
            g.DrawImage(obj, rcDest, rcSource, GraphicsUnit.Pixel)
        ElseIf r.Height <= obj.Height AndAlso r.Width <= intWidth Then '-Draw a vertical stretched part
            ' Same one-pixel trim of the source height as the fill piece in the first branch.
            rcSource = New Rectangle((index - 1) * intWidth, 0, intWidth, obj.Height - 1)
            g.DrawImage(obj, New Rectangle(destX, destY, r.Width, r.Height), rcSource, GraphicsUnit.Pixel)
        ElseIf r.Height > obj.Height AndAlso r.Width > intWidth Then '-Draw elongated dialog 
            'First line
            rcSource = New Rectangle(sourceX, sourceY, rcBorders.Left, rcBorders.Top)
            rcDest = New Rectangle(destX, destY, rcBorders.Left, rcBorders.Top)
            g.DrawImage(obj, rcDest, rcSource, GraphicsUnit.Pixel)
            'bottom Left
            rcSource = New Rectangle(sourceX, sourceY + (obj.Height - rcBorders.Bottom), rcBorders.Left, rcBorders.Bottom)
            rcDest = New Rectangle(destX, destY + (r.Height - rcBorders.Bottom), rcBorders.Left, rcBorders.Bottom)

            g.DrawImage(obj, rcDest, rcSource, GraphicsUnit.Pixel)
            'Second line 
            'left border
            rcSource = New Rectangle(sourceX, sourceY + rcBorders.Top, rcBorders.Left, obj.Height - (rcBorders.Top - rcBorders.Bottom))
            rcDest = New Rectangle(destX, destY + rcBorders.Top, rcBorders.Left, r.Height - (rcBorders.Top - rcBorders.Bottom))

            g.DrawImage(obj, rcDest, rcSource, GraphicsUnit.Pixel)
            'middle Top
            rcSource = New Rectangle(sourceX + rcBorders.Left, sourceY, intWidth - (rcBorders.Left - rcBorders.Right), rcBorders.Top)
            rcDest = New Rectangle(destX + rcBorders.Left, destY, r.Width - (rcBorders.Left - rcBorders.Right), rcBorders.Top)
            g.DrawImage(obj, rcDest, rcSource, GraphicsUnit.Pixel)
            'right top
            rcSource = New Rectangle(sourceX + (intWidth - rcBorders.Right), sourceY, rcBorders.Right, rcBorders.Top)
            rcDest = New Rectangle(destX + (r.Width - rcBorders.Right), destY, rcBorders.Right, rcBorders.Top)
            g.DrawImage(obj, rcDest, rcSource, GraphicsUnit.Pixel)
            'right
            rcSource = New Rectangle(sourceX + (intWidth - rcBorders.Right), sourceY + rcBorders.Top, rcBorders.Right, obj.Height - (rcBorders.Top - rcBorders.Bottom))
            rcDest = New Rectangle(destX + (r.Width - rcBorders.Right), destY + rcBorders.Top, rcBorders.Right, r.Height - (rcBorders.Top - rcBorders.Bottom))

            g.DrawImage(obj, rcDest, rcSource, GraphicsUnit.Pixel)

            'third line 
            'right bottom()
            rcSource = New Rectangle(sourceX + (intWidth - rcBorders.Right), sourceY + (obj.Height - rcBorders.Bottom), rcBorders.Right, rcBorders.Bottom)
            rcDest = New Rectangle(destX + (r.Width - rcBorders.Right), destY + (r.Height - rcBorders.Bottom), rcBorders.Right, rcBorders.Bottom)
            g.DrawImage(obj, rcDest, rcSource, GraphicsUnit.Pixel)
            'bottom
            rcSource = New Rectangle(sourceX + rcBorders.Left, sourceY + (obj.Height - rcBorders.Bottom), intWidth - (rcBorders.Left - rcBorders.Right), rcBorders.Bottom)
            rcDest = New Rectangle(destX + rcBorders.Left, destY + (r.Height - rcBorders.Bottom), r.Width - (rcBorders.Left - rcBorders.Right), rcBorders.Bottom)
            g.DrawImage(obj, rcDest, rcSource, GraphicsUnit.Pixel)

            'middle
            rcSource = New Rectangle(sourceX + rcBorders.Left, sourceY + rcBorders.Top, intWidth - (rcBorders.Left - rcBorders.Right), obj.Height - (rcBorders.Top - rcBorders.Bottom))
            rcDest = New Rectangle(destX + rcBorders.Left, destY + rcBorders.Top, r.Width - (rcBorders.Left - rcBorders.Right), r.Height - (rcBorders.Top - rcBorders.Bottom))
            g.DrawImage(obj, rcDest, rcSource, GraphicsUnit.Pixel)
        End If
    End Sub

    ''' <summary>
    ''' Moves the rectangle right by the slack for right alignment, or by half the slack for center
    ''' alignment, then narrows it to the content width. Example: width 100 and text width 41 give
    ''' (100-41+1)/2 = 30, so X grows by 30 and the width becomes 41.
    ''' </summary>
    Private Function HAlignWithin(ByVal alignThis As Size, ByVal withinThis As Rectangle, ByVal align As System.Drawing.ContentAlignment) As Rectangle

        If ((CInt(align) And anyRight) <> 0) Then
            withinThis.X += (withinThis.Width - alignThis.Width)
        ElseIf ((CInt(align) And anyCenter) <> 0) Then
            ' The Double result is rounded when assigned back to the integer X.
            withinThis.X += ((withinThis.Width - alignThis.Width + 1) / CDbl(2))
        End If
        ' Always take full width
        withinThis.Width = alignThis.Width
        Return withinThis
    End Function

    ''' <summary>
    ''' Vertical counterpart of HAlignWithin. Example: cell height 24 and text height 15 give
    ''' (24-15+1)/2 = 5, so Y grows by 5 and the height becomes 15.
    ''' </summary>
    Private Function VAlignWithin(ByVal alignThis As Size, ByVal withinThis As Rectangle, ByVal align As System.Drawing.ContentAlignment) As Rectangle
        If ((CInt(align) And anyBottom) <> 0) Then
            withinThis.Y += (withinThis.Height - alignThis.Height)
        ElseIf ((CInt(align) And anyMiddle) <> 0) Then
            withinThis.Y += ((withinThis.Height - alignThis.Height + 1) / CDbl(2))
        End If
        ' Always take full height
        withinThis.Height = alignThis.Height
        Return withinThis
    End Function

#End Region

    ''' <summary>
    ''' The caller tells this close apart from a pick by Tag "label click" and blnLblClick True;
    ''' strColumnsData is not changed.
    ''' </summary>
    Private Sub lblAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblAdd.Click
        blnLblClick = True
        Me.Tag = "label click"
        Me.Close()
    End Sub

#Region "Register as DatagridviewColumn"
    ''' <summary>
    ''' Resets every column to 100 pixels, takes up to the first three visible columns and widens
    ''' one of them so that together they reach the form's width. Example: a 350-pixel form with
    ''' three visible columns ends with the third at 150, or the second at 150 when StarRankingField
    ''' is set.
    ''' </summary>
    Private Sub CountDGVWidth()
        With Me.dgvLookUp
            Dim intTotalWidth As Integer = 0
            Dim intLeft As Integer = 0
            Dim intColAverageWidth As Integer = 0
            Dim intTotalVisibleColumn As Integer = 0
            ' Holds up to three visible column indices as text; each use converts them back with
            ' CInt.
            Dim intVisibleColIndex(2) As String

            If .DataSource IsNot Nothing Then
                For colIndex As Integer = 0 To .Columns.Count - 1
                    .Columns(colIndex).Width = 100
                Next
                For colIndex As Integer = 0 To .Columns.Count - 1

                    ' Checked before each column, so counting stops once three visible columns are
                    ' found.
                    If intTotalVisibleColumn > 2 Then Exit For
                    If .Columns(colIndex).Visible = True Then
                        intVisibleColIndex(intTotalVisibleColumn) = colIndex
                        intTotalVisibleColumn += 1
                    End If
                Next

                For intColCounter As Integer = 0 To intTotalVisibleColumn - 1
                    If intTotalWidth >= Me.Width Then
                        Exit For
                    End If
                    intTotalWidth += .Columns(CInt(intVisibleColIndex(intColCounter))).Width
                    ' When this column overflows the form, its width is taken back out and the gap
                    ' goes to the previous column; a first column that overflows alone is left at
                    ' 100.
                    If intTotalWidth > Me.Width Then
                        If intColCounter <> 0 Then
                            intTotalWidth -= .Columns(CInt(intVisibleColIndex(intColCounter))).Width
                            intLeft = Me.Width - intTotalWidth

                            Dim dc As DataGridViewColumn = .Columns(CInt(intVisibleColIndex(intColCounter - 1)))
                            dc.Width += intLeft

                        End If
                    ElseIf intColCounter = intTotalVisibleColumn - 1 Then
                        intLeft = Me.Width - intTotalWidth


                        Dim dc As DataGridViewColumn

                        ' With StarRankingField set, the gap goes to the column before the last
                        ' counted one; with a single visible column nothing is widened.
                        If StarRankingField <> "" Then
                            If intColCounter > 0 Then
                                dc = .Columns(CInt(intVisibleColIndex(intColCounter - 1)))
                                dc.Width += intLeft
                            End If
                        Else
                            dc = .Columns(CInt(intVisibleColIndex(intColCounter)))
                            dc.Width += intLeft
                        End If
                    Else
                        Try
                            ' Peeks at the next column's width, which always exists here because
                            ' the last column took the ElseIf branch. Example: on a 250-pixel
                            ' form, 100+100 then 300 overflows, so the second column becomes 150
                            ' and the total reaches 250, which ends the loop.
                            intTotalWidth += (.Columns(CInt(intVisibleColIndex(intColCounter + 1))).Width)
                            If intTotalWidth > Me.Width Then
                                intTotalWidth -= (.Columns(CInt(intVisibleColIndex(intColCounter + 1))).Width)
                                intLeft = Me.Width - intTotalWidth

                                Dim dc As DataGridViewColumn = .Columns(CInt(intVisibleColIndex(intColCounter)))
                                dc.Width += intLeft
                                intTotalWidth += intLeft
                                Continue For
                            End If
                            ' The peeked width is removed again, so the next pass adds it only
                            ' once.
                            intTotalWidth -= .Columns(CInt(intVisibleColIndex(intColCounter + 1))).Width
                        Catch ex As Exception

                        End Try
                    End If
                Next
            End If

        End With
    End Sub
#End Region
End Class
