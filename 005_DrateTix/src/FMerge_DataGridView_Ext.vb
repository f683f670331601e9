' Wraps a DataGridView (dgvData) with a custom-painted column header, a title and add label,
' type-based column formatting and a type-to-filter feature driven from the keyboard. Key presses
' build a filter text in lblFilter and write it into the bound DataTable's DefaultView.RowFilter,
' while a thread-pool timer later marshals back to the UI thread to hide an empty filter label.
' The colour and text properties only store values, and Load copies them into the label and grid
' styles through InitializeDataGridView, so that call must come after the properties are set.
' Header painting measures the text and centres it with HAlignWithin and VAlignWithin before
' drawing.
Imports VB = Microsoft.VisualBasic
Public Class FMerge_DataGridView_Ext
    'Alignments for Column headers
    Public Shared anyRight As ContentAlignment = ContentAlignment.BottomRight Or ContentAlignment.MiddleRight Or ContentAlignment.TopRight
    ''' <summary>
    ''' Each mask ORs the three ContentAlignment values of one row or column so the align helpers
    ''' can test with a single bitwise And; since each ContentAlignment value is its own bit,
    ''' MiddleCenter And anyRight is 0 while MiddleCenter And anyCenter is not.
    ''' </summary>
    Public Shared anyTop As ContentAlignment = ContentAlignment.TopLeft Or ContentAlignment.TopCenter Or ContentAlignment.TopRight
    Public Shared anyBottom As ContentAlignment = ContentAlignment.BottomLeft Or ContentAlignment.BottomCenter Or ContentAlignment.BottomRight
    Public Shared anyCenter As ContentAlignment = ContentAlignment.BottomCenter Or ContentAlignment.MiddleCenter Or ContentAlignment.TopCenter
    Public Shared anyMiddle As ContentAlignment = ContentAlignment.MiddleLeft Or ContentAlignment.MiddleCenter Or ContentAlignment.MiddleRight

    'Form strings
    Private strFrmName As String
    ''' <summary>
    ''' Appended to lblAdd.Text in Load, so changing it after Load has no visible effect.
    ''' </summary>
    Private strLabelText As String
    ''' <summary>
    ''' When not empty, Load writes it into lblTitle after a leading space and line break.
    ''' </summary>
    Private strTitle As String

    'Datagridview rowcolord and selection row color
    Private DGVAlternatingColour As Color = Color.LightSteelBlue
    ''' <summary>
    ''' InitializeDataGridView applies DGVAlternatingColour to ordinary rows and
    ''' DGVAlternatingRowColour to the alternating rows, and DGVSelectionRowColor to the selection
    ''' background.
    ''' </summary>
    Private DGVAlternatingRowColour As Color = Color.White
    Private DGVSelectionRowColor As Color = Color.LightYellow

    'Filter
    Dim bFilter As Boolean = False
    ''' <summary>
    ''' Recreated on every key that reaches the filter branch; the previous instance is disposed
    ''' first so only one timer is ever pending.
    ''' </summary>
    Private oTimer As System.Threading.Timer
    Public objFilterForm As New FMerge_DatagridViewFilter

    'Strings
    <System.ComponentModel.DefaultValue("String")> <System.ComponentModel.Category("FMerge_Custom")> Public Property AddFormDescription() As String
        Get
            ' DefaultValue only guides the designer's reset and serialization; the backing field
            ' itself starts as Nothing.
            Return strLabelText
        End Get
        Set(value As String)
            strLabelText = value
        End Set
    End Property
    <System.ComponentModel.DefaultValue("String")> <System.ComponentModel.Category("FMerge_Custom")> Public Property AddFormName() As String
        Get
            Return strFrmName
        End Get
        Set(value As String)
            strFrmName = value
        End Set
    End Property

    <System.ComponentModel.DefaultValue("String")> <System.ComponentModel.Category("FMerge_Custom")> Public Property DGVTitle() As String
        Get
            Return strTitle
        End Get
        Set(value As String)
            strTitle = value
        End Set
    End Property

    'Datagridview rowcolord and selection row color
    <System.ComponentModel.DefaultValue(GetType(Color), "LightSteelBlue")> <System.ComponentModel.Category("FMerge_Custom")> Public Property DGVRowAlternatingColour() As Color
        Get
            Return DGVAlternatingColour
        End Get
        Set(value As Color)
            DGVAlternatingColour = value
            ' Outside design mode the new colour is only stored; the grid picks it up when
            ' InitializeDataGridView runs from Load.
            If DesignMode Then
                Invalidate()
            End If
        End Set
    End Property


    <System.ComponentModel.DefaultValue(GetType(Color), "White")> <System.ComponentModel.Category("FMerge_Custom")> Public Property DGVRowAlternatingRowColour() As Color
        Get
            Return DGVAlternatingRowColour
        End Get
        Set(value As Color)
            DGVAlternatingRowColour = value
            If DesignMode Then
                Invalidate()
            End If
        End Set
    End Property

    <System.ComponentModel.DefaultValue(GetType(Color), "LightYellow")> <System.ComponentModel.Category("FMerge_Custom")> Public Property DGVRowSelectionColor() As Color
        Get
            Return DGVSelectionRowColor
        End Get
        Set(value As Color)
            DGVSelectionRowColor = value
            If DesignMode Then
                Invalidate()
            End If
        End Set
    End Property

    '************************************Events****************************************
    'AddClickEvent
    Private Sub lblAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblAdd.Click
        ' Re-raised with no arguments, so handlers cannot see the sender or event data.
        RaiseEvent labelAdd_Click()
    End Sub

    Public Event labelAdd_Click()

    'Collapse
    Private Sub lblCollapse_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent labelCollapse_Click()
    End Sub

    Public Event labelCollapse_Click()
    '**********************************************************************************
    Public Event DGV_Ext_CellDoubleClick()
    Public Event DGV_Ext_DataBindingComplete()
    '**********************************************************************************

    '**********************************************************************************

    Private Sub dgvData_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvData.CellDoubleClick
        ' Also called directly with Nothing arguments by the Enter key in dgvData_KeyDown, so it
        ' must not read sender or e.
        RaiseEvent DGV_Ext_CellDoubleClick()
    End Sub

    'Paint datagridview header
    Private Sub dgvData_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles dgvData.CellPainting
        With dgvData
            Dim myFont As SizeF, gridF As StringFormat, sizeHeader As Size, myRect As Rectangle
            Dim foreBrush As Brush

            ' column headers
            If e.RowIndex = -1 Then
                ' A fresh resource image is fetched for each header cell and disposed at the end
                ' of this branch.
                Dim Header As Image = My.Resources.Header
                ' Index 1 selects the slice starting at x = 0 of the image.
                TekenAchtergrond(e.Graphics, Header, e.CellBounds, 1)

                gridF = New StringFormat()
                ' With Show, an ampersand in the header text underlines the next character instead
                ' of being drawn as a literal.
                gridF.HotkeyPrefix = Drawing.Text.HotkeyPrefix.Show

                ' Measures within the cell's size, so long text is wrapped to the cell width
                ' before its height is taken.
                myFont = e.Graphics.MeasureString(e.Value, .Font, New SizeF(e.CellBounds.Width, e.CellBounds.Height), gridF)
                sizeHeader = Size.Empty
                ' Size.Ceiling rounds each dimension up, e.g. a measured 57.3 x 13.8 becomes 58 x
                ' 14, so the text never gets a box smaller than it needs.
                sizeHeader = Size.Ceiling(myFont)

                e.CellBounds.Inflate(-4, -4)
                myRect = e.CellBounds
                ' Both helpers shrink myRect to the text size and move its origin so the text sits
                ' in the middle of the cell.
                myRect = HAlignWithin(sizeHeader, myRect, ContentAlignment.MiddleCenter)
                myRect = VAlignWithin(sizeHeader, myRect, ContentAlignment.MiddleCenter)

                gridF.Dispose()
                gridF = New StringFormat()
                gridF.HotkeyPrefix = Drawing.Text.HotkeyPrefix.Show

                ' Set forecolor for the headers
                foreBrush = New SolidBrush(Color.FromArgb(21, 66, 139))

                ' Draw column headers text
                e.Graphics.DrawString(e.Value, .Font, foreBrush, myRect, gridF)

                foreBrush.Dispose()
                gridF.Dispose()
                If Header IsNot Nothing Then Header.Dispose()

                ' Shifted one pixel left and one pixel shorter so neighbouring header borders
                ' overlap instead of doubling.
                Dim myBorder As New Rectangle(e.CellBounds.X - 1, e.CellBounds.Y, e.CellBounds.Width, e.CellBounds.Height - 1)
                e.Graphics.DrawRectangle(Pens.LightSlateGray, myBorder)

                ' Marks the header as fully painted so the grid's default header drawing does not
                ' paint over the custom background and text.
                e.Handled = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' Stretches obj over r by cutting it into up to nine source slices (corners, edges, middle)
    ''' and chooses which slices to draw by comparing r against the image's height and width. With
    ''' all border sizes zero, every corner and edge slice has zero width or height and the middle
    ''' slice carries the image; for a 100 x 22 cell and a 10 x 25 image the second branch draws
    ''' source (0,0,10,25) into (x,y,100,22). Returns without drawing when obj is Nothing.
    ''' </summary>
    Private Sub TekenAchtergrond(ByVal g As Graphics, ByVal obj As Image, ByVal r As Rectangle, ByVal index As Integer)
        Dim destRect, srcRect As Rectangle

        If (obj Is Nothing) Then
            Exit Sub
        End If


        Dim iBreedte As Integer = obj.Width
        ' All four border sizes are zero, which sets every slice width and height used below.
        Dim rBorders As Rectangle = Rectangle.FromLTRB(0, 0, 0, 0)


        ' Horizontal offset of the frame inside the source: index 1 gives 0, index 2 gives one
        ' image width.
        Dim xVerschuivingSrcRect As Integer = (index - 1) * iBreedte
        Dim xVerschuivingDestRect As Integer
        Dim yVerschuivingSrcRect As Integer = 0
        Dim yVerschuivingDestRect As Integer

        xVerschuivingDestRect = r.Left
        yVerschuivingDestRect = r.Top

        ' Cell taller than the image but no wider: draw top, stretched middle and bottom slices
        ' stacked vertically.
        If (r.Height > obj.Height) And (r.Width <= iBreedte) Then

            'linker en rechter borders aanpassen
            srcRect = New Rectangle(xVerschuivingSrcRect, yVerschuivingSrcRect, iBreedte, rBorders.Top)
            destRect = New Rectangle(xVerschuivingDestRect, yVerschuivingDestRect, r.Width, rBorders.Top)
            g.DrawImage(obj, destRect, srcRect, GraphicsUnit.Pixel)

            'Midden aanpassen
            srcRect = New Rectangle(xVerschuivingSrcRect, yVerschuivingSrcRect + rBorders.Top, iBreedte, obj.Height - (rBorders.Top - rBorders.Bottom))
            destRect = New Rectangle(xVerschuivingDestRect, yVerschuivingDestRect + rBorders.Top, r.Width, r.Height - (rBorders.Top - rBorders.Bottom))

            ' With no top or bottom border the middle slice drops the image's last pixel row, as
            ' the third branch also does.
            If (rBorders.Top + rBorders.Bottom) = 0 Then
                srcRect.Height -= 1
            End If

            g.DrawImage(obj, destRect, srcRect, GraphicsUnit.Pixel)

            'bottom stuk aanpassen
            srcRect = New Rectangle(xVerschuivingSrcRect, yVerschuivingSrcRect + (obj.Height - rBorders.Bottom), iBreedte, rBorders.Bottom)
            destRect = New Rectangle(xVerschuivingDestRect, yVerschuivingDestRect + (r.Height - rBorders.Bottom), r.Width, rBorders.Bottom)
            g.DrawImage(obj, destRect, srcRect, GraphicsUnit.Pixel)

        ElseIf (r.Height <= obj.Height) And (r.Width > iBreedte) Then
            'top en bottom borders
            srcRect = New Rectangle(xVerschuivingSrcRect, yVerschuivingSrcRect, rBorders.Left, obj.Height)
            destRect = New Rectangle(xVerschuivingDestRect, yVerschuivingDestRect, rBorders.Left, r.Height)
            g.DrawImage(obj, destRect, srcRect, GraphicsUnit.Pixel)

            'Midden aanpassen
            srcRect = New Rectangle(xVerschuivingSrcRect + rBorders.Left, yVerschuivingSrcRect, iBreedte - (rBorders.Left - rBorders.Right), obj.Height)
            destRect = New Rectangle(xVerschuivingDestRect + rBorders.Left, yVerschuivingDestRect, r.Width - (rBorders.Left - rBorders.Right), r.Height)
            g.DrawImage(obj, destRect, srcRect, GraphicsUnit.Pixel)

            'bottom stuk aanpassen
            srcRect = New Rectangle(xVerschuivingSrcRect + (iBreedte - rBorders.Right), yVerschuivingSrcRect, rBorders.Right, obj.Height)
            destRect = New Rectangle(xVerschuivingDestRect + (r.Width - rBorders.Right), yVerschuivingDestRect, rBorders.Right, r.Height)
            g.DrawImage(obj, destRect, srcRect, GraphicsUnit.Pixel)

        ElseIf (r.Height <= obj.Height) And (r.Width <= iBreedte) Then
            'alleen de midden stuk tekenen
            srcRect = New Rectangle((index - 1) * iBreedte, 0, iBreedte, obj.Height - 1)
            ' Draws the source slice straight into the cell rectangle, scaling it down or up to
            ' r's size.
            g.DrawImage(obj, New Rectangle(xVerschuivingDestRect, yVerschuivingDestRect, r.Width, r.Height), srcRect, GraphicsUnit.Pixel)

        ElseIf (r.Height > obj.Height) And (r.Width > iBreedte) Then
            ' /// TL ///
            srcRect = New Rectangle(xVerschuivingSrcRect, yVerschuivingSrcRect, rBorders.Left, rBorders.Top)
            destRect = New Rectangle(xVerschuivingDestRect, yVerschuivingDestRect, rBorders.Left, rBorders.Top)
            g.DrawImage(obj, destRect, srcRect, GraphicsUnit.Pixel)

            ' /// BL ///
            srcRect = New Rectangle(xVerschuivingSrcRect, yVerschuivingSrcRect + (obj.Height - rBorders.Bottom), rBorders.Left, rBorders.Bottom)
            destRect = New Rectangle(xVerschuivingDestRect, yVerschuivingDestRect + (r.Height - rBorders.Bottom), rBorders.Left, rBorders.Bottom)
            g.DrawImage(obj, destRect, srcRect, GraphicsUnit.Pixel)

            ' /// L ///
            srcRect = New Rectangle(xVerschuivingSrcRect, yVerschuivingSrcRect + rBorders.Top, rBorders.Left, obj.Height - (rBorders.Top - rBorders.Bottom))
            destRect = New Rectangle(xVerschuivingDestRect, yVerschuivingDestRect + rBorders.Top, rBorders.Left, r.Height - (rBorders.Top - rBorders.Bottom))
            g.DrawImage(obj, destRect, srcRect, GraphicsUnit.Pixel)

            ' /// T ///
            srcRect = New Rectangle(xVerschuivingSrcRect + rBorders.Left, yVerschuivingSrcRect, iBreedte - (rBorders.Left - rBorders.Right), rBorders.Top)
            destRect = New Rectangle(xVerschuivingDestRect + rBorders.Left, yVerschuivingDestRect, r.Width - (rBorders.Left - rBorders.Right), rBorders.Top)
            g.DrawImage(obj, destRect, srcRect, GraphicsUnit.Pixel)

            ' /// TR ///
            srcRect = New Rectangle(xVerschuivingSrcRect + (iBreedte - rBorders.Right), yVerschuivingSrcRect, rBorders.Right, rBorders.Top)
            destRect = New Rectangle(xVerschuivingDestRect + (r.Width - rBorders.Right), yVerschuivingDestRect, rBorders.Right, rBorders.Top)
            g.DrawImage(obj, destRect, srcRect, GraphicsUnit.Pixel)

            ' /// R ///
            srcRect = New Rectangle(xVerschuivingSrcRect + (iBreedte - rBorders.Right), yVerschuivingSrcRect + rBorders.Top, rBorders.Right, obj.Height - (rBorders.Top - rBorders.Bottom))
            destRect = New Rectangle(xVerschuivingDestRect + (r.Width - rBorders.Right), yVerschuivingDestRect + rBorders.Top, rBorders.Right, r.Height - (rBorders.Top - rBorders.Bottom))
            g.DrawImage(obj, destRect, srcRect, GraphicsUnit.Pixel)

            ' /// BR ///
            srcRect = New Rectangle(xVerschuivingSrcRect + (iBreedte - rBorders.Right), yVerschuivingSrcRect + (obj.Height - rBorders.Bottom), rBorders.Right, rBorders.Bottom)
            destRect = New Rectangle(xVerschuivingDestRect + (r.Width - rBorders.Right), yVerschuivingDestRect + (r.Height - rBorders.Bottom), rBorders.Right, rBorders.Bottom)
            g.DrawImage(obj, destRect, srcRect, GraphicsUnit.Pixel)

            ' /// B ///
            srcRect = New Rectangle(xVerschuivingSrcRect + rBorders.Left, yVerschuivingSrcRect + (obj.Height - rBorders.Bottom), iBreedte - (rBorders.Left - rBorders.Right), rBorders.Bottom)
            destRect = New Rectangle(xVerschuivingDestRect + rBorders.Left, yVerschuivingDestRect + (r.Height - rBorders.Bottom), r.Width - (rBorders.Left - rBorders.Right), rBorders.Bottom)
            g.DrawImage(obj, destRect, srcRect, GraphicsUnit.Pixel)

            ' /// M ///
            srcRect = New Rectangle(xVerschuivingSrcRect + rBorders.Left, yVerschuivingSrcRect + rBorders.Top, iBreedte - (rBorders.Left - rBorders.Right), obj.Height - (rBorders.Top - rBorders.Bottom))
            destRect = New Rectangle(xVerschuivingDestRect + rBorders.Left, yVerschuivingDestRect + rBorders.Top, r.Width - (rBorders.Left - rBorders.Right), r.Height - (rBorders.Top - rBorders.Bottom))
            g.DrawImage(obj, destRect, srcRect, GraphicsUnit.Pixel)
        End If
    End Sub

    ''' <summary>
    ''' Returns withinThis narrowed to alignThis.Width, with X moved for right or centre alignment
    ''' and left unchanged for left alignment. Centre example: X 10, width 100, text width 30 gives
    ''' CInt(10 + 71 / 2) = CInt(45.5) = 46, since CInt rounds halves to even.
    ''' </summary>
    Private Function HAlignWithin(ByVal alignThis As Size, ByVal withinThis As Rectangle, ByVal align As ContentAlignment) As Rectangle
        ' /// See if we need to adjust the x position
        ' /// If we're right, then adjust X by the distance to the right edge of the bounds
        ' /// If we're centered, then adjust X by half the distance to the right edge of the bounds
        ' /// Otherwise we're already left aligned.

        If (CInt(align) And CInt(anyRight)) <> 0 Then

            ' /// Right align
            withinThis.X += (withinThis.Width - alignThis.Width)

        ElseIf (CInt(align) And CInt(anyCenter)) <> 0 Then

            ' /// Center align
            withinThis.X = CInt(withinThis.X + ((withinThis.Width - alignThis.Width) + 1) / 2)
        End If

        ' Finally force the width of the object to fit within the bounds
        withinThis.Width = alignThis.Width
        Return withinThis
    End Function

    ''' <summary>
    ''' Same logic as HAlignWithin on the vertical axis: Y 5, height 30, text height 14 gives CInt(5
    ''' + 17 / 2) = CInt(13.5) = 14, and the height becomes 14.
    ''' </summary>
    Private Function VAlignWithin(ByVal alignThis As Size, ByVal withinThis As Rectangle, ByVal align As ContentAlignment) As Rectangle
        ' See if we need to adjust the y position
        ' If we're bottom, then adjust Y by the distance to the bottom edge of the bounds
        ' If we're middle, then adjust Y by half the distance to the bottom edge of the bounds
        ' Otherwise we're already top aligned.

        If (CInt(align) And CInt(anyBottom)) <> 0 Then

            ' Bottom
            withinThis.Y += (withinThis.Height - alignThis.Height)

        ElseIf (CInt(align) And CInt(anyMiddle)) <> 0 Then

            ' Middle
            withinThis.Y = CInt(withinThis.Y + ((withinThis.Height - alignThis.Height) + 1) / 2)

        End If

        ' Finally force the height of the object to fit within the bounds
        withinThis.Height = alignThis.Height
        Return withinThis
    End Function

    'Autosize datagridviewcolumn and set datetiemformat
    Private Sub dgvData_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles dgvData.DataBindingComplete
        With dgvData
            ' Reapplied after every binding, overriding the None mode that Load sets.
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            Dim j As Integer
            Dim col As DataGridViewColumn
            For j = 0 To .Columns.Count - 1
                col = .Columns(j)
                ' Unbound columns and bound columns of any other type keep their existing style.
                If col.IsDataBound Then
                    If col.ValueType.Equals(GetType(Decimal)) Then
                        col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    ElseIf col.ValueType.Equals(GetType(Long)) Then
                        col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    ElseIf col.ValueType.Equals(GetType(Short)) Or col.ValueType.Equals(GetType(Integer)) Then
                        col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                    ElseIf col.ValueType.Equals(GetType(DateTime)) Then
                        ' DateTime columns get the MimetiaDateFormat format string; alignment is
                        ' left as it was.
                        col.DefaultCellStyle.Format = MimetiaDateFormat
                    End If
                End If
            Next
        End With
        ' Raised after the styles are applied, so subscribers see the final column layout.
        RaiseEvent DGV_Ext_DataBindingComplete()
    End Sub

    Private Sub dgvData_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvData.KeyDown
        Try
            ' The Finally block restores the cursor on every exit path, including the Exit Sub
            ' cases and any exception swallowed by the empty Catch.
            Cursor = Cursors.WaitCursor
            If Char.IsLetterOrDigit(e.ToString) Then
                Select Case e.KeyCode
                    ' Arrow keys leave the filter and timer untouched so normal grid navigation
                    ' continues.
                    Case Keys.Up 'or up triangle
                        Exit Sub
                    Case Keys.Down 'or down triangle
                        Exit Sub
                    Case Keys.Left 'or Left triangle
                        Exit Sub
                    Case Keys.Right 'or righttriangle
                        Exit Sub
                    Case Keys.Enter
                        ' Enter behaves like a double-click by raising DGV_Ext_CellDoubleClick.
                        dgvData_CellDoubleClick(Nothing, Nothing)
                    Case Keys.F2
                        ' F2 clears the filter label and the view's RowFilter, showing every row
                        ' again.
                        bFilter = False
                        lblFilter.Text = ""
                        lblFilter.Visible = False
                        ' Assumes DataSource is a DataTable; any other source makes this
                        ' assignment throw, and the empty Catch absorbs it.
                        Dim dtFilter As DataTable = dgvData.DataSource
                        dtFilter.DefaultView.RowFilter = ""
                        dgvData.DataSource = dtFilter

                    Case Else
                        ' NumPad0 is listed because its key code 96 maps to a character that is
                        ' neither letter nor digit, while NumPad1 to NumPad9 map to letters and
                        ' pass the first test.
                        If Char.IsLetterOrDigit(Chr(e.KeyData)) = True Or e.KeyData = Keys.NumPad0 Then
                            ' A false bFilter means a new filter session, so earlier text is
                            ' discarded before appending.
                            If bFilter = False Then
                                lblFilter.Text = ""
                            End If
                            lblFilter.Visible = True
                            ' Numpad keys are translated explicitly; otherwise NumPad1 (key code
                            ' 97) would add "a" instead of "1".
                            If _
                                e.KeyData = Keys.NumPad0 Or e.KeyData = Keys.NumPad1 Or e.KeyData = Keys.NumPad2 Or
                                e.KeyData = Keys.NumPad3 Or e.KeyData = Keys.NumPad4 Or e.KeyData = Keys.NumPad5 Or
                                e.KeyData = Keys.NumPad6 Or e.KeyData = Keys.NumPad7 Or e.KeyData = Keys.NumPad8 Or
                                e.KeyData = Keys.NumPad9 Then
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
                                ' Letter keys are added as upper case (Keys.A is 65, giving "A"),
                                ' and top-row digits as their own digit.
                                lblFilter.Text = lblFilter.Text & Chr(e.KeyData)

                            End If

                            Dim i As Integer
                            lblFilter.Width = Len(lblFilter.Text)
                            bFilter = True

                            Dim dtFilter As DataTable = dgvData.DataSource
                            ' The loop stops before the last column. Each pass overwrites
                            ' RowFilter, so the filter left in place is the one from the last
                            ' column visited.
                            For i = 0 To dtFilter.Columns.Count - 2
                                If dtFilter.Columns(i).DataType.Equals(GetType(String)) Then
                                    ' Example: column Name and text "AB" give the filter Name Like
                                    ' '%AB%', matching AB anywhere in the value.
                                    dtFilter.DefaultView.RowFilter = "" & dtFilter.Columns(i).ColumnName & " Like '%" &
                                                                     lblFilter.Text & "%'"

                                ElseIf dtFilter.Columns(i).MaxLength > 0 AndAlso
                                        (Char.IsNumber(Chr(e.KeyData)) Or e.KeyData = Keys.NumPad0 Or e.KeyData = Keys.NumPad1 Or
                                        e.KeyData = Keys.NumPad2 Or e.KeyData = Keys.NumPad3 Or e.KeyData = Keys.NumPad4 Or
                                        e.KeyData = Keys.NumPad5 Or e.KeyData = Keys.NumPad6 Or e.KeyData = Keys.NumPad7 Or
                                        e.KeyData = Keys.NumPad8 Or e.KeyData = Keys.NumPad9) Then

                                    ' Example: column Qty and text "12" give Qty >= 12; this
                                    ' branch runs only when the pressed key was a digit.
                                    dtFilter.DefaultView.RowFilter = "" & dtFilter.Columns(i).ColumnName & " >= " &
                                                                     lblFilter.Text & ""
                                End If

                                ' The loop ends at the first column with a positive MaxLength
                                ' whose filter leaves at least one row, and that result is bound
                                ' to the grid.
                                If dtFilter.Columns(i).MaxLength > 0 Then
                                    If dtFilter.DefaultView.Count > 0 Then
                                        dgvData.DataSource = dtFilter
                                        Exit For
                                    End If
                                End If
                            Next
                        Else
                            ' Any other key ends the filter session and clears the RowFilter, the
                            ' same as F2.
                            bFilter = False
                            lblFilter.Text = ""
                            lblFilter.Visible = False
                            Dim dtFilter As DataTable = dgvData.DataSource
                            dtFilter.DefaultView.RowFilter = ""
                            dgvData.DataSource = dtFilter

                        End If
                        Dim cb As New Threading.TimerCallback(AddressOf OnTimedEvent)
                        If oTimer IsNot Nothing Then oTimer.Dispose()
                        ' First fires after 10 seconds and then every 10 seconds until the next
                        ' key replaces it.
                        oTimer = New System.Threading.Timer(cb, Nothing, 10000, 10000)
                End Select
            End If
        Catch ex As Exception

        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread, so it must not touch controls directly.
    ''' </summary>
    Private Sub OnTimedEvent(ByVal state As Object)
        Try
            ' BeginInvoke queues ResetFilterLabel on the UI thread and needs a window handle;
            ' exceptions, for example from a handle destroyed after the check, are ignored.
            If Me.IsHandleCreated Then Me.BeginInvoke(New MethodInvoker(AddressOf ResetFilterLabel))
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ResetFilterLabel()
        ' Only an empty filter text is hidden; a label that still holds text stays visible and
        ' keeps bFilter set.
        If lblFilter.Text = "" Then
            bFilter = False
            lblFilter.Visible = False
            lblFilter.Text = ""
        End If
    End Sub

    Private Sub FMerge_DataGridView_Ext_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not strTitle = "" Then
            ' The leading space and line break push the title onto the label's second line.
            lblTitle.Text = " " & vbCrLf & strTitle
        End If
        lblAdd.Text &= strLabelText
        ' The grid styles are fixed here from the current property values, so properties must be
        ' set before the control loads.
        InitializeDataGridView()
        dgvData.RowsDefaultCellStyle.WrapMode = DataGridViewTriState.False
        dgvData.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
        ' DataBindingComplete switches this back to Fill each time data is bound.
        dgvData.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
    End Sub

    Private Sub InitializeDataGridView()
        With dgvData
            .DefaultCellStyle.SelectionBackColor = DGVSelectionRowColor
            .RowsDefaultCellStyle.BackColor = DGVAlternatingColour
            .RowsDefaultCellStyle.ForeColor = Color.Black
            .AlternatingRowsDefaultCellStyle.BackColor = DGVAlternatingRowColour
            .AlternatingRowsDefaultCellStyle.ForeColor = Color.Black
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.AliceBlue
            .RowHeadersDefaultCellStyle.BackColor = Color.Black

        End With
        ' Focus lets typing go straight to dgvData_KeyDown without a click first.
        dgvData.Focus()
    End Sub

    Private Sub chkFilterBy_CheckedChanged(sender As Object, e As EventArgs) Handles chkFilterBy.CheckedChanged
        Dim oFilterBy As CheckBox = sender
        ' Unchecking removes any row filter and shows all rows again; checking is handled in
        ' chkFilterBy_Click.
        If oFilterBy.Checked = False Then
            Dim dtData As DataTable = dgvData.DataSource
            Cursor = Cursors.WaitCursor
            dtData = dgvData.DataSource
            dtData.DefaultView.RowFilter = ""
            dgvData.DataSource = dtData
            Cursor = Cursors.Default
        End If
    End Sub

    Private Sub chkFilterBy_Click(sender As Object, e As EventArgs) Handles chkFilterBy.Click
        Dim oFilterBy As CheckBox = sender
        ' The checkbox has already toggled when Click runs, so True means it was just checked.
        If oFilterBy.Checked = True Then
            Dim oFilterForm As New FMerge_DatagridViewFilter
            ' The modal filter form gets the grid and the checkbox, and the dialog blocks until it
            ' closes.
            oFilterForm.FilterData = Me.dgvData
            oFilterForm.FilterOption = Me.chkFilterBy
            oFilterForm.ShowDialog()
        End If
    End Sub
End Class
