' A DataGridView subclass that styles itself: it pushes configurable base, alternating and
' selection row colours into its cell styles, paints the header row itself with a stretched
' resource image and centred text, and right-aligns numeric bound columns after binding. Typing
' letters or digits builds a prefix shown in lblFilter and moves the current row to a record whose
' string column starts with that prefix. A thread-pool timer clears the prefix after ten seconds
' by posting back to the UI thread, so bFilter and the label text are shared between key handling
' and the timer. A right click opens the GridOption menu, whose first item previews a print of the
' containing form.
Imports System.Data
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports Microsoft.VisualBasic.PowerPacks
Imports Microsoft.VisualBasic.PowerPacks.Printing


Public Class FMerge_DataGridView

    Inherits System.Windows.Forms.DataGridView

    ''' <summary>
    ''' Designer constructor: it runs the parameterless constructor first, then adds the grid to the
    ''' container so the grid is disposed along with the container's other components.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyClass.New()

        If (container IsNot Nothing) Then
            container.Add(Me)
        End If

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        InitializeComponent()

        ' Assigning through the properties rather than the fields runs their setters, so the
        ' initial colours are written into RowsDefaultCellStyle, AlternatingRowsDefaultCellStyle
        ' and DefaultCellStyle at construction.
        DGVRowAlternatingColour = DGVAlternatingColour
        DGVRowAlternatingRowColour = DGVAlternatingRowColour
        DGVRowSelectionColor = DGVSelectionRowColor

    End Sub

#Region "Properties"

    ''' <summary>
    ''' The initial values match the DefaultValue attributes below, so the designer treats them as
    ''' defaults and does not serialize them unless they are changed.
    ''' </summary>
    Private DGVAlternatingColour As Color = Color.LightSteelBlue
    Private DGVAlternatingRowColour As Color = Color.White
    Private DGVSelectionRowColor As Color = Color.LightYellow

    ''' <summary>
    ''' Despite its name, this colour goes to RowsDefaultCellStyle, which covers the non-alternating
    ''' rows; every set also forces their ForeColor to black.
    ''' </summary>
    <DefaultValue(GetType(Color), "LightSteelBlue")> _
    <Category("DralaNor_Custom")> _
      Public Property DGVRowAlternatingColour() As Color

        Get
            Return DGVAlternatingColour
        End Get
        Set(ByVal value As Color)
            DGVAlternatingColour = value
            With Me
                .RowsDefaultCellStyle.BackColor = DGVAlternatingColour
                .RowsDefaultCellStyle.ForeColor = Color.Black
            End With

            ' At design time the grid is repainted so the designer surface shows the new colour
            ' straight away.
            If Me.DesignMode Then
                Me.Invalidate()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Applied to AlternatingRowsDefaultCellStyle, which the grid uses for odd-indexed rows (1, 3,
    ''' 5 and so on); ForeColor is again forced to black.
    ''' </summary>
    <DefaultValue(GetType(Color), "White")> _
    <Category("DralaNor_Custom")> _
    Public Property DGVRowAlternatingRowColour() As Color
        Get
            Return DGVAlternatingRowColour
        End Get
        Set(ByVal value As Color)
            DGVAlternatingRowColour = value
            With Me
                .AlternatingRowsDefaultCellStyle.BackColor = DGVAlternatingRowColour
                .AlternatingRowsDefaultCellStyle.ForeColor = Color.Black
            End With
            If Me.DesignMode Then
                Me.Invalidate()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only the selection background is set; the selection text colour stays whatever
    ''' DefaultCellStyle already has.
    ''' </summary>
    <DefaultValue(GetType(Color), "LightYellow")> _
        <Category("DralaNor_Custom")> _
        Public Property DGVRowSelectionColor() As Color
        Get
            Return DGVSelectionRowColor
        End Get
        Set(ByVal value As Color)
            DGVSelectionRowColor = value
            With Me
                .DefaultCellStyle.SelectionBackColor = DGVSelectionRowColor
            End With
            If Me.DesignMode Then
                Me.Invalidate()
            End If
        End Set
    End Property


#End Region


#Region "DEFAULT DGV"


    ''' <summary>
    ''' After binding, columns are set to fill the grid width, and each data-bound column whose
    ''' value type is Decimal, Long or Integer gets right-aligned cells; unbound columns and other
    ''' types keep their alignment.
    ''' </summary>
    Private Sub DralaNor_DataGridView_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs)
        Dim c As Integer
        With Me
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            For c = 0 To .Columns.Count - 1
                With .Columns(c)
                    If .IsDataBound Then
                        If .ValueType.Equals(GetType(Decimal)) Then
                            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        ' Or evaluates both comparisons; if either is true the column is
                        ' right-aligned, the same as in the Decimal branch.
                        ElseIf .ValueType.Equals(GetType(Long)) Or .ValueType.Equals(GetType(Integer)) Then
                            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        End If
                    End If

                End With
            Next
        End With

    End Sub

  
    ' paint the grid header
    Private Sub DralaNor_DataGridView_CellPainting(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles _
    Me.CellPainting

        Try
            With Me
                ' if e.rowindex = -1 then paint the header
                If e.RowIndex = -1 Then
                    'background image momenteel als resource !!! 
                    Using image As Image = My.Resources.Header
                        ' The background is stretched over the whole header cell; index 1 selects
                        ' the first image-width slice of the resource, which is source X offset 0.
                        TekenAchtergrond(e.Graphics, image, e.CellBounds, 1)
                    End Using
                   
                    ' this is needed so that the string formatting below works, don't ask me why :-)
                    Dim objStringFormat As New StringFormat
                    ' HotkeyPrefix.Show makes an '&' in the header text underline the next
                    ' character instead of being drawn. Measuring with the same setting keeps the
                    ' measured size consistent with the drawn text.
                    objStringFormat.HotkeyPrefix = Drawing.Text.HotkeyPrefix.Show

                    ' first measure the size of the string in pixels given the font and column width
                    Dim objCellSize As SizeF = e.Graphics.MeasureString(CStr(e.Value), _
                                                                        .Font, _
                                                                        New SizeF(e.CellBounds.Width, _
                                                                        e.CellBounds.Height), _
                                                                        objStringFormat)

                    ' take a copy of the cell bounds and shrink it by (-4,-4)
                    Dim objCellDrawSize As Rectangle = e.CellBounds
                    Call objCellDrawSize.Inflate(-4, -4)

                    ' calculate the screen pixel location to center align the string
                    ' by passing in the length and width of the string and the bounds
                    ' of the column that we are going to write in
                    Dim objCenteredCellRect As Rectangle = HAlignWithin(System.Drawing.Size.Ceiling(objCellSize), _
                       e.CellBounds, System.Drawing.ContentAlignment.MiddleCenter)

                    ' now align vertically within that area to center the string
                    objCenteredCellRect = VAlignWithin(System.Drawing.Size.Ceiling(objCellSize), _
                       objCenteredCellRect, _
                       System.Drawing.ContentAlignment.MiddleCenter)

                    ' create the string format to be used when drawing the string in the
                    ' grid header 
                    objStringFormat.Dispose()
                    ' A new StringFormat with the same hotkey setting replaces the disposed
                    ' measuring one, so the text is drawn with the same formatting it was measured
                    ' with.
                    objStringFormat = New StringFormat
                    objStringFormat.HotkeyPrefix = Drawing.Text.HotkeyPrefix.Show

                    ' create an opaque brush with which to draw
                    Dim objBrush As Brush = New SolidBrush(Color.FromArgb(21, 66, 139))

                    ' use DrawString to draw the string (Graphics in the cellpaingeventargs)
                    ' pass the string (e.value), the font (the current font of the grid),
                    ' the brush (defined above), the location in terms of a rectangleF
                    ' with float values (objcentered cell, the string formatting object)
                    e.Graphics.DrawString(CStr(e.Value), .Font, objBrush, _
                        objCenteredCellRect, objStringFormat)

                    ' dispose of the brush
                    objBrush.Dispose()
                    ' Both GDI+ objects are disposed here because every header repaint creates new
                    ' ones.
                    objStringFormat.Dispose()

                    ' draw the borders for the grid column header

                    Dim ColumnBottomLineRect As New Rectangle(e.CellBounds.X - 1, _
                                                e.CellBounds.Y, _
                                                e.CellBounds.Width, _
                                                e.CellBounds.Height - 1)
                    ' paint the bottom line in the column header

                    e.Graphics.DrawRectangle(Pens.LightSlateGray, ColumnBottomLineRect)

                    ' Marking the event handled stops the grid from running its own header
                    ' painting over the custom drawing.
                    e.Handled = True
                End If
            End With

        Catch ex As Exception
            ' On any exception the cell is still marked handled, so the default header is not
            ' painted either and the cell keeps whatever was drawn before the failure.
            e.Handled = True
        End Try

    End Sub
    'The function will draw Splitted background to the specified place 
    'obj is the background image 
    'g is the Graphics object 
    'r is the specified rectangle. 
    Private Sub TekenAchtergrond(ByVal g As Graphics, ByVal obj As Image, ByVal r As Rectangle, ByVal index As Integer)
        ' Draws one slice of obj into r; the slice is one image width wide and is chosen by index.
        ' The target can be split into up to nine border, corner and centre regions sized by
        ' tickness. A Nothing image draws nothing.
        If obj Is Nothing Then
            Return
        End If

        Dim tickness As New Rectangle()
        Dim x As Integer = obj.Width
        ' tickness is all zeros, so every border region below has zero width or height; only the
        ' centre region carries pixels, and each branch in effect stretches the slice over r.
        tickness = Rectangle.FromLTRB(0, 0, 0, 0)
        Dim srcRect As Rectangle, targetRect As Rectangle

        ' X0 is the source X offset of the chosen slice: index 1 gives 0, index 2 gives obj.Width,
        ' and so on.
        Dim X0 As Integer = (index - 1) * x

        Dim Y0 As Integer = 0, X1 As Integer = r.Left, Y1 As Integer = r.Top
        ' The four branches cover every combination of r being taller or not and wider or not than
        ' one image slice, so exactly one of them runs. For example, a 30-pixel-high cell over a
        ' 24-pixel image, no wider than the slice, takes this first branch.
        If r.Height > obj.Height AndAlso r.Width <= x Then
            '------1,1 cell 
            srcRect = New Rectangle(X0, Y0, x, tickness.Top)
            targetRect = New Rectangle(X1, Y1, r.Width, tickness.Top)
            g.DrawImage(obj, targetRect, srcRect, GraphicsUnit.Pixel)
            '------2,1 cell 
            srcRect = New Rectangle(X0, Y0 + tickness.Top, x, obj.Height - (tickness.Top - tickness.Bottom))
            targetRect = New Rectangle(X1, Y1 + tickness.Top, r.Width, r.Height - (tickness.Top - tickness.Bottom))
            ' With no top or bottom border, the middle source strip loses one pixel of height, so
            ' a 24-pixel image samples rows 0 to 22 and its last row is not stretched.
            If tickness.Top + tickness.Bottom = 0 Then
                srcRect.Height -= 1
            End If
            g.DrawImage(obj, targetRect, srcRect, GraphicsUnit.Pixel)
            '------3,1 cell 
            srcRect = New Rectangle(X0, Y0 + (obj.Height - tickness.Bottom), x, tickness.Bottom)
            targetRect = New Rectangle(X1, Y1 + (r.Height - tickness.Bottom), r.Width, tickness.Bottom)
            g.DrawImage(obj, targetRect, srcRect, GraphicsUnit.Pixel)
        ElseIf r.Height <= obj.Height AndAlso r.Width > x Then
            '------1,1 cell 
            srcRect = New Rectangle(X0, Y0, tickness.Left, obj.Height)
            targetRect = New Rectangle(X1, Y1, tickness.Left, r.Height)
            g.DrawImage(obj, targetRect, srcRect, GraphicsUnit.Pixel)
            '------1,2 cell 
            srcRect = New Rectangle(X0 + tickness.Left, Y0, x - (tickness.Left - tickness.Right), obj.Height)
            targetRect = New Rectangle(X1 + tickness.Left, Y1, r.Width - (tickness.Left - tickness.Right), r.Height)
            g.DrawImage(obj, targetRect, srcRect, GraphicsUnit.Pixel)
            '------1,3 cell 
            srcRect = New Rectangle(X0 + (x - tickness.Right), Y0, tickness.Right, obj.Height)
            targetRect = New Rectangle(X1 + (r.Width - tickness.Right), Y1, tickness.Right, r.Height)
            g.DrawImage(obj, targetRect, srcRect, GraphicsUnit.Pixel)
        ElseIf r.Height <= obj.Height AndAlso r.Width <= x Then

            ' The offset is the same as X0; as in the first branch, the source height leaves out
            ' the last image row before the slice is scaled to r.
            srcRect = New Rectangle((index - 1) * x, 0, x, obj.Height - 1)
            g.DrawImage(obj, New Rectangle(X1, Y1, r.Width, r.Height), srcRect, GraphicsUnit.Pixel)

        ElseIf r.Height > obj.Height AndAlso r.Width > x Then
            '------1,1 cell 
            srcRect = New Rectangle(X0, Y0, tickness.Left, tickness.Top)
            ' Both dimensions exceed the image. The corners, edges and centre are drawn
            ' separately, but with zero borders only the final 2,2 region has a non-empty size,
            ' and its source height is the full image height.
            targetRect = New Rectangle(X1, Y1, tickness.Left, tickness.Top)
            g.DrawImage(obj, targetRect, srcRect, GraphicsUnit.Pixel)
            '------2,1 cell 
            srcRect = New Rectangle(X0, Y0 + (obj.Height - tickness.Bottom), tickness.Left, tickness.Bottom)
            targetRect = New Rectangle(X1, Y1 + (r.Height - tickness.Bottom), tickness.Left, tickness.Bottom)
            g.DrawImage(obj, targetRect, srcRect, GraphicsUnit.Pixel)
            '------3,1 cell 
            srcRect = New Rectangle(X0, Y0 + tickness.Top, tickness.Left, obj.Height - (tickness.Top - tickness.Bottom))
            targetRect = New Rectangle(X1, Y1 + tickness.Top, tickness.Left, r.Height - (tickness.Top - tickness.Bottom))
            g.DrawImage(obj, targetRect, srcRect, GraphicsUnit.Pixel)
            '------1,2 cell 
            srcRect = New Rectangle(X0 + tickness.Left, Y0, x - (tickness.Left - tickness.Right), tickness.Top)
            targetRect = New Rectangle(X1 + tickness.Left, Y1, r.Width - (tickness.Left - tickness.Right), tickness.Top)
            g.DrawImage(obj, targetRect, srcRect, GraphicsUnit.Pixel)
            '------1,3 cell 
            srcRect = New Rectangle(X0 + (x - tickness.Right), Y0, tickness.Right, tickness.Top)
            targetRect = New Rectangle(X1 + (r.Width - tickness.Right), Y1, tickness.Right, tickness.Top)
            g.DrawImage(obj, targetRect, srcRect, GraphicsUnit.Pixel)
            '------2,3 cell 
            srcRect = New Rectangle(X0 + (x - tickness.Right), Y0 + tickness.Top, tickness.Right, obj.Height - (tickness.Top - tickness.Bottom))
            targetRect = New Rectangle(X1 + (r.Width - tickness.Right), Y1 + tickness.Top, tickness.Right, r.Height - (tickness.Top - tickness.Bottom))
            g.DrawImage(obj, targetRect, srcRect, GraphicsUnit.Pixel)
            '------3,3 cell 
            srcRect = New Rectangle(X0 + (x - tickness.Right), Y0 + (obj.Height - tickness.Bottom), tickness.Right, tickness.Bottom)
            targetRect = New Rectangle(X1 + (r.Width - tickness.Right), Y1 + (r.Height - tickness.Bottom), tickness.Right, tickness.Bottom)
            g.DrawImage(obj, targetRect, srcRect, GraphicsUnit.Pixel)
            '------3,2 cell 
            srcRect = New Rectangle(X0 + tickness.Left, Y0 + (obj.Height - tickness.Bottom), x - (tickness.Left - tickness.Right), tickness.Bottom)
            targetRect = New Rectangle(X1 + tickness.Left, Y1 + (r.Height - tickness.Bottom), r.Width - (tickness.Left - tickness.Right), tickness.Bottom)
            g.DrawImage(obj, targetRect, srcRect, GraphicsUnit.Pixel)
            '------2,2 cell 
            srcRect = New Rectangle(X0 + tickness.Left, Y0 + tickness.Top, x - (tickness.Left - tickness.Right), obj.Height - (tickness.Top - tickness.Bottom))
            targetRect = New Rectangle(X1 + tickness.Left, Y1 + tickness.Top, r.Width - (tickness.Left - tickness.Right), r.Height - (tickness.Top - tickness.Bottom))
            g.DrawImage(obj, targetRect, srcRect, GraphicsUnit.Pixel)
        End If

    End Sub

    ''' <summary>
    ''' Returns withinThis moved horizontally and narrowed to alignThis.Width; the structure is
    ''' passed ByVal, so the caller's rectangle is unchanged. Example: X 10, Width 100, text width
    ''' 41, centred gives X = CInt(10 + 60/2) = 40 and Width 41. Right alignment gives X = 10 + 59 =
    ''' 69, and left alignment keeps X at 10.
    ''' </summary>
    Private Function HAlignWithin(ByVal alignThis As System.Drawing.Size, ByVal _
                   withinThis As System.Drawing.Rectangle, ByVal align As System.Drawing.ContentAlignment) As System.Drawing.Rectangle

        ' right align
        If (align And anyRight) <> 0 Then

            withinThis.X += (withinThis.Width - _
            alignThis.Width)

            ' center align
        ElseIf (align And anyCenter) <> 0 Then

            ' The +1 favours the right-hand gap when the leftover is odd. CInt uses banker's
            ' rounding, so with text width 40 the value 10 + 30.5 becomes 40.
            withinThis.X = CInt(withinThis.X + (withinThis.Width - _
                            alignThis.Width + 1) / 2)
        End If

        'set the width of the rectangle to be returned
        ' to the width of the string to be drawn 
        withinThis.Width = alignThis.Width

        Return withinThis
    End Function

    ''' <summary>
    ''' Vertical counterpart of HAlignWithin: Y is moved and Height becomes alignThis.Height.
    ''' Example: Y 0, Height 22, text height 15, middle gives Y = CInt(8/2) = 4; bottom gives Y = 7;
    ''' top keeps Y at 0.
    ''' </summary>
    Private Function VAlignWithin(ByVal alignThis As System.Drawing.Size, ByVal _
    withinThis As System.Drawing.Rectangle, ByVal _
    align As System.Drawing.ContentAlignment) As System.Drawing.Rectangle

        ' check to see if the alignment is BottomSomethng
        If (align And anyBottom) <> 0 Then

            withinThis.Y += (withinThis.Height - _
                       alignThis.Height)

            ' check to see if the alignment is MiddleSomething
        ElseIf (align And anyMiddle) <> 0 Then

            withinThis.Y = CInt(withinThis.Y + (withinThis.Height - _
            alignThis.Height + 1) / 2)

        End If

        'set the height of the rectangle to be returned
        ' to the height of the string to be drawn 
        withinThis.Height = alignThis.Height

        Return withinThis
    End Function

#End Region


#Region "FILTERING"
    ''' <summary>
    ''' True means lblFilter already holds a prefix, so the next letter or digit is appended; False
    ''' makes the next one start a new prefix.
    ''' </summary>
    Private bFilter As Boolean
    ''' <summary>
    ''' Only one reset timer exists at a time: each qualifying key disposes the old one before
    ''' starting a new one, so the ten-second countdown restarts on every keystroke.
    ''' </summary>
    Private oTimer As System.Threading.Timer
    
    ''' <summary>
    ''' Arrow keys do nothing and leave the timer alone. F2 clears the prefix and the view's
    ''' RowFilter and rebinds the table. Any other key either extends the prefix and repositions the
    ''' grid or, if it is not a letter or digit, clears like F2; either way the reset timer then
    ''' restarts.
    ''' </summary>
    Private Sub DralaNor_DataGridView_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Me.Cursor = Cursors.WaitCursor

            Dim oTable As DataTable
            If Char.IsLetterOrDigit(e.ToString) Then
                With e
                    Select Case .KeyCode
                        Case Keys.Up
                        Case Keys.Down
                        Case Keys.Left
                        Case Keys.Right
                        Case Keys.F2
                            bFilter = False
                            lblFilter.Text = ""
                            lblFilter.Visible = False
                            ' DataSource is cast to a DataTable here; if it is anything else the
                            ' cast throws and the Catch below ignores it.
                            oTable = DataSource
                            oTable.DefaultView.RowFilter = ""
                            DataSource = oTable

                        Case Else
                            ' For an unmodified letter key, KeyData equals the uppercase character
                            ' code, so Keys.A (65) gives "A".
                            If Char.IsLetterOrDigit(Chr(.KeyData)) Then
                                If bFilter = False Then lblFilter.Text = ""
                                lblFilter.Visible = True
                                lblFilter.Text = lblFilter.Text & Chr(.KeyData)
                                lblFilter.Width = Len(lblFilter.Text)
                                bFilter = True

                                oTable = DataSource
                                Dim cm As CurrencyManager = BindingContext(oTable)
                                Dim iColumn As Integer, irow As Integer
                                ' Column 0 is skipped. Each later column that is visible in the
                                ' grid and typed String is searched with LIKE 'prefix%', and the
                                ' first table row holding the same value as the first match
                                ' becomes current. A later matching column overwrites the
                                ' position, so the last one wins. Grid and table columns are
                                ' matched by index.
                                For iColumn = 1 To oTable.Columns.Count - 1
                                    If Me.Columns(iColumn).Visible = True Then
                                        If oTable.Columns(iColumn).DataType.Equals(GetType(String)) Then
                                            Dim dr() As DataRow = oTable.Select("" & oTable.Columns(iColumn).ToString & " LIKE '" & lblFilter.Text & "%'")

                                            If dr.Length() > 0 Then
                                                Dim i As Integer
                                                For i = 0 To oTable.Rows.Count - 1
                                                    ' The comparison is by value, so when several rows
                                                    ' share the matched value, the earliest of them in
                                                    ' Rows is chosen.
                                                    If oTable.Rows(i).Item(iColumn).Equals(dr(0)(iColumn)) Then
                                                        cm.Position = i
                                                        Exit For
                                                    End If
                                                Next
                                            End If
                                        End If
                                    End If
                                Next

                            Else
                                bFilter = False
                                lblFilter.Text = ""
                                lblFilter.Visible = False
                                oTable = DataSource
                                oTable.DefaultView.RowFilter = ""
                                DataSource = oTable
                            End If
                            ' set timer to reset filter
                            Dim Timer As New System.Threading.TimerCallback(AddressOf OnTimedEvent)
                            If oTimer IsNot Nothing Then oTimer.Dispose()
                            ' The timer fires first after 10000 ms and then every 10000 ms until
                            ' the next keystroke replaces it; each firing calls OnTimedEvent on a
                            ' thread-pool thread.
                            oTimer = New System.Threading.Timer(Timer, Nothing, 10000, 10000)
                    End Select
                End With
            End If
        Catch ex As Exception

        Finally
            ' This also runs when the search throws, because the exception above is caught and
            ' ignored.
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' This runs on a thread-pool thread, not the UI thread, so the reset is posted to the UI
    ''' thread. An exception while posting is swallowed.
    ''' </summary>
    Private Sub OnTimedEvent(ByVal state As Object)
        Try
            ' BeginInvoke needs a window handle, so nothing is posted while the grid has no
            ' handle.
            If Me.IsHandleCreated Then Me.BeginInvoke(New MethodInvoker(AddressOf ResetFilterLabel))
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Runs on the UI thread. It clears only the prefix state and the label, and leaves any
    ''' RowFilter on the view as it is.
    ''' </summary>
    Private Sub ResetFilterLabel()
        bFilter = False
        lblFilter.Visible = False
        lblFilter.Text = ""
    End Sub

#End Region

#Region "CONTEXTMENU"
    ''' <summary>
    ''' When False, right clicks are ignored and the menu never opens; nothing in this class sets it
    ''' to False.
    ''' </summary>
    Private DGVContextMenu As Boolean = True

    Private Sub DralaNor_DataGridViewEntry_MouseClick(ByVal sender As Object, _
             ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick

        If DGVContextMenu = False Then Return
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Right
                ' Opacity is restored here because choosing the print item sets it to 0.
                GridOption.Opacity = 100
                GridOption.Show(Me, e.X, e.Y)
        End Select

    End Sub

    ''' <summary>
    ''' The clicked item is found by scanning Items for the selected one, since the strip's Click
    ''' event does not pass it; only index 0 has an action.
    ''' </summary>
    Private Sub GridOption_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridOption.Click

        Try
            Dim CS As ContextMenuStrip = DirectCast(sender, ContextMenuStrip)
            Dim iItem As Integer

            For iItem = 0 To CS.Items.Count - 1
                If CS.Items(iItem).Selected Then
                    Select Case iItem
                        Case 0
                            CS.Opacity = 0
                            Dim obj As Object = Me.Parent
                            Dim xfrmStart As Windows.Forms.Form
                            ' Walks up the Parent chain. Assigning a non-Form object to xfrmStart
                            ' throws under late binding, and the Catch moves one level up, so the
                            ' loop stops at the first Form ancestor. If no Form is found,
                            ' xfrmStart stays Nothing.
                            Do Until obj Is Nothing


                                Try
                                    xfrmStart = obj
                                    Exit Do
                                Catch Ex As Exception
                                    obj = obj.parent
                                End Try
               
                            Loop


                            ' The chosen printer settings are copied to PrintForm, which renders
                            ' the found form to a print preview instead of sending it straight to
                            ' the printer.
                            If Me.PrintDialog.ShowDialog = DialogResult.OK Then
                                Me.PrintForm.PrinterSettings = Me.PrintDialog.PrinterSettings
                                Me.PrintForm.Form = xfrmStart
                                Me.PrintForm.PrintAction = Drawing.Printing.PrintAction.PrintToPreview
                                Me.PrintForm.Form.Refresh()
                                Me.PrintForm.Print()
                            End If
                    End Select
                End If
            Next

        Catch ex As Exception
            ' Any failure in finding the form or printing is shown to the user in a message box.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

#End Region

End Class
