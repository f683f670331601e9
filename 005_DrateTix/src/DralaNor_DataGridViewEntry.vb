' Turns a DataGridView into a data-entry grid. It paints the column headers itself, maps Enter to
' Tab and Insert to a new row, and checks cells against rules held in dtValidation. A right-click
' menu deletes, adds, prints, copies and pastes rows, using the hidden buffer grid dgContextMenu.
' Nested column, cell and editing-control classes add lookup, calendar, progress, masked, numeric,
' link-label, text and disable-able button columns. Lookup and number editors read the Shared
' stucLookup and stucNumberBox, so AddLookupData or AddNumberBox must run before such a cell is
' edited, and the latest call applies to every grid.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Threading

Public Class FMerge_DataGridViewEntry

#Region "variable declaration"
    ''' <summary>
    ''' Shared, so one lookup configuration serves every instance of this grid and every
    ''' LookupColumn. AddLookupData writes it, and LookupCell and LookupEditingControl read it. The
    ''' editing control writes dgvCellTag back into it, and OnCellEndEdit then reads that value.
    ''' </summary>
    Public Shared stucLookup As sLookup    'for lookup column
    ''' <summary>
    ''' Shared numeric-editor settings. AddNumberBox writes them, and FnumberboxCell and
    ''' FNumberBoxEditingControl read them each time an edit begins.
    ''' </summary>
    Public Shared stucNumberBox As sNumberBox  'for numbers only textbox
    ''' <summary>
    ''' Backing value for DGVRowAlternatingColour. It reaches the grid's styles only when that
    ''' property's setter runs, not through this initial value; the same holds for the two colour
    ''' fields below.
    ''' </summary>
    Private DGVAlternatingColour As Color = Drawing.Color.LightSteelBlue    'for Alternating Colour
    Private DGVAlternatingRowColour As Color = Drawing.Color.White  'for Alternating Colour
    Private DGVSelectionRowColor As Color = Drawing.Color.LightYellow
    ''' <summary>
    ''' When False, right clicks do not open GridOption; keyboard handling is unaffected.
    ''' </summary>
    Private DGVContextMenu As Boolean = True
    Private m_DataColumns As String
    Private m_DataColumnsRaw As String
    Private m_DataColumnsTable As String
    Private m_DataConnection As String
    ''' <summary>
    ''' Rule table that OnCellValidating reads by column position: 0 is the grid column name, 1 a
    ''' required flag, 2 a type code and 3 the error text. While it has no rows, validation is
    ''' skipped entirely.
    ''' </summary>
    Private dtValidation As New DataTable("ValidationTable")    'table for validation
    Private oTimer As System.Threading.Timer    'timer for grid view catch errors
    ''' <summary>
    ''' Hidden grid used as the row clipboard. pgInitializeContextMenuDGV creates it on the first
    ''' copy and rebuilds it on every later copy, so each copy replaces the previous buffer.
    ''' </summary>
    Private dgContextMenu As DataGridView
    ''' <summary>
    ''' Supplies message texts and prompts for the copy and paste routines, looked up by keys such
    ''' as NoCopyData1, SelectPasteRow or Overwrite.
    ''' </summary>
    Private gclsError As New clsError
    ''' <summary>
    ''' The copy menu items set blnCopyRow and blnCopyAllRow as a pair. The paste item calls
    ''' pgPasteRow or pgPasteAllRow depending on which of the two is True.
    ''' </summary>
    Private blnCopyRow As Boolean = False
    Private blnCopyAllRow As Boolean = False
    ''' <summary>
    ''' Top visible row saved by Get_UserChoose_first_VerticalScrollRowIndex_Display and restored by
    ''' SetBack_UserChoose_first_VerticalScrollRowIndex_Display.
    ''' </summary>
    Private iUserSelectedFirstDisplayRowIndex As Int32
    ''' <summary>
    ''' The context menu raises these before it removes the current row or all rows, so handlers
    ''' still see the rows that are about to go.
    ''' </summary>
    Public Event RowDelete_Click()
    Public Event RowDeleteAll_Click()
    ''' <summary>
    ''' Row index captured when an editing control is shown. The value -1 means SelectionChanged has
    ''' no edit row to return to.
    ''' </summary>
    Private m_EditingRow As Integer = -1

#End Region

#Region " Wrapping Of Properties 1"
    ''' <summary>
    ''' Sets RowsDefaultCellStyle, which colours every row; DGVRowAlternatingRowColour then
    ''' overrides it on alternating rows. Text is forced to black. In the designer the grid is
    ''' invalidated so the change shows at once.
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
                .RowsDefaultCellStyle.ForeColor = Drawing.Color.Black
            End With
            If Me.DesignMode = True Then Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Applies to AlternatingRowsDefaultCellStyle, which the grid lays over RowsDefaultCellStyle on
    ''' every second row.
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
                .AlternatingRowsDefaultCellStyle.ForeColor = Drawing.Color.Black
            End With
            If Me.DesignMode = True Then Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Only the selection background is set; the selection text colour stays whatever
    ''' DefaultCellStyle holds.
    ''' </summary>
    <DefaultValue(GetType(Color), "LightYellow")> _
        <Category("DralaNor_Custom")> _
        Public Property DGVRowSelectionColor() As Color
        Get
            Return DGVSelectionRowColor
        End Get
        Set(ByVal Value As Color)
            DGVSelectionRowColor = Value
            With Me
                .DefaultCellStyle.SelectionBackColor = DGVSelectionRowColor
            End With
            If Me.DesignMode = True Then Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The MouseClick handler reads this. It only gates the right-click menu, not the keys handled
    ''' in ProcessCmdKey.
    ''' </summary>
    <Category("DralaNor_Custom"), DefaultValue("Boolean")> _
                Public Property DataGridContextMenu() As Boolean
        Get
            Return DGVContextMenu
        End Get
        Set(ByVal Value As Boolean)
            DGVContextMenu = Value
        End Set
    End Property

#End Region

#Region " DataGridView Design "

    ''' <summary>
    ''' Runs after each binding. Columns are set to fill the grid width, visible bound Decimal, Long
    ''' and Integer columns are right-aligned, and cells enter edit mode as soon as they become
    ''' current. A column whose ValueType is Nothing makes the Equals call throw. The empty Catch
    ''' then leaves later columns unaligned and EditMode unchanged.
    ''' </summary>
    Private Sub DralaNor_DataGridView_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles Me.DataBindingComplete
        Try
            With Me
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
                'control the columns alignment
                Dim i As Integer
                For i = 0 To .Columns.Count - 1
                    Dim c As DataGridViewColumn = .Columns(i)
                    ' Unbound and hidden columns keep whatever alignment they already have; other
                    ' numeric types such as Double are not right-aligned.
                    If c.IsDataBound And c.Visible = True Then
                        If c.ValueType.Equals(GetType(Decimal)) Then
                            c.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        ElseIf c.ValueType.Equals(GetType(Long)) Or c.ValueType.Equals(GetType(Integer)) Then
                            c.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        End If
                    End If
                Next
            End With
            Me.EditMode = DataGridViewEditMode.EditOnEnter
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Custom-draws header cells only. RowIndex -1 covers the column headers and the top-left
    ''' corner, while row-header cells have RowIndex 0 or more and keep default painting. Setting
    ''' Handled stops the grid drawing its own header over this one.
    ''' </summary>
    Private Sub DralaNor_DataGridView_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles Me.CellPainting
        Try
            With Me
                If e.RowIndex = -1 Then
                    ' My.Resources creates a new Image on each access, which is why this copy is
                    ' disposed after every header paint.
                    Dim obj As Image = My.Resources.Header
                    ' Index 1 makes TekenAchtergrond take its source strip from the image's left
                    ' edge.
                    TekenAchtergrond(e.Graphics, obj, e.CellBounds, 1)
                    Dim szeFmt As New StringFormat()
                    szeFmt.HotkeyPrefix = Drawing.Text.HotkeyPrefix.Show
                    ' The text is measured with the same hotkey-prefix setting used to draw it, so
                    ' an '&' marker is treated the same way in both steps.
                    Dim emptsize As SizeF = e.Graphics.MeasureString(CStr(e.Value), .Font, New SizeF(e.CellBounds.Width, e.CellBounds.Height), szeFmt)
                    Dim ems As Size = Size.Empty
                    ems = Size.Ceiling(emptsize)
                    e.CellBounds.Inflate(-4, -4)
                    Dim vrec As Rectangle = e.CellBounds
                    ' The measured size is centred horizontally and then vertically inside the
                    ' cell bounds; HAlignWithin and VAlignWithin do the rounding.
                    vrec = HAlignWithin(ems, vrec, ContentAlignment.MiddleCenter)
                    vrec = VAlignWithin(ems, vrec, ContentAlignment.MiddleCenter)
                    Dim fmt As New StringFormat()
                    fmt.HotkeyPrefix = Drawing.Text.HotkeyPrefix.Show
                    ' The header text colour is fixed here and does not follow
                    ' ColumnHeadersDefaultCellStyle.
                    Dim drawBrush As New SolidBrush(Color.FromArgb(21, 66, 139))
                    e.Graphics.DrawString(CStr(e.Value), .Font, drawBrush, vrec, fmt)
                    drawBrush.Dispose()
                    szeFmt.Dispose()
                    fmt.Dispose()
                    If obj IsNot Nothing Then obj.Dispose()
                    Dim rectgle As Rectangle = New Rectangle(e.CellBounds.X - 1, e.CellBounds.Y, e.CellBounds.Width, e.CellBounds.Height - 1)
                    e.Graphics.DrawRectangle(Pens.LightSlateGray, rectgle)
                    e.Handled = True
                End If
            End With
            ' These grid colours are reassigned on every cell paint, so a value set for them
            ' elsewhere is replaced at the next repaint.
            Me.BackgroundColor = Drawing.Color.White
            Me.RowHeadersDefaultCellStyle.BackColor = Drawing.Color.LightSteelBlue
            Me.RowHeadersDefaultCellStyle.SelectionBackColor = Drawing.Color.LightSteelBlue
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Stretches a vertical strip of obj into r. It picks one of four cases by whether r is taller
    ''' than the image and wider than the strip, whose width is the full image width. The strip's
    ''' left edge is (index - 1) * width. The margin rectangle rect is all zeros, so in every case
    ''' the edge pieces have zero size and only the middle piece draws. Example: a 120x20 image
    ''' drawn into a 100x30 cell takes the first case and stretches source (0,0,120,19) over the
    ''' whole cell.
    ''' </summary>
    Private Sub TekenAchtergrond(ByVal g As Graphics, ByVal obj As Image, ByVal r As Rectangle, ByVal index As Integer)
        ' No image resource: the header then gets only its text and outline.
        If obj Is Nothing Then
            Return
        End If

        Dim drgt As Integer = obj.Width
        Dim rect As Rectangle = Rectangle.FromLTRB(0, 0, 0, 0)
        Dim d_lft As Integer = (index - 1) * drgt
        Dim srcrec As Rectangle
        Dim drgtrec As Rectangle
        Dim d_top As Integer = 0
        Dim t_lft As Integer
        Dim t_top As Integer
        t_lft = r.Left
        t_top = r.Top
        ' First case: the cell is taller than the image but no wider than the strip. The top and
        ' bottom pieces have zero height and the middle piece covers the cell.
        If r.Height > obj.Height AndAlso r.Width <= drgt Then
            'teken de bovenste deel van het buttonlijn]
            srcrec = New Rectangle(d_lft, d_top, drgt, rect.Top)
            drgtrec = New Rectangle(t_lft, t_top, r.Width, rect.Top)
            g.DrawImage(obj, drgtrec, srcrec, GraphicsUnit.Pixel)
            'teken het midden
            srcrec = New Rectangle(d_lft, d_top + rect.Top, drgt, obj.Height - (rect.Top - rect.Bottom))
            drgtrec = New Rectangle(t_lft, t_top + rect.Top, r.Width, r.Height - (rect.Top - rect.Bottom))
            ' Only when both vertical margins are zero does the source strip lose its bottom pixel
            ' row, as in the third case below.
            If rect.Top + rect.Bottom = 0 Then
                srcrec.Height -= 1
            End If
            g.DrawImage(obj, drgtrec, srcrec, GraphicsUnit.Pixel)

            'teken het we einde
            srcrec = New Rectangle(d_lft, d_top + (obj.Height - rect.Bottom), drgt, rect.Bottom)
            drgtrec = New Rectangle(t_lft, t_top + (r.Height - rect.Bottom), r.Width, rect.Bottom)

            g.DrawImage(obj, drgtrec, srcrec, GraphicsUnit.Pixel)

        ElseIf r.Height <= obj.Height AndAlso r.Width > drgt Then
            'teken de linkse deel
            srcrec = New Rectangle(d_lft, d_top, rect.Left, obj.Height)
            ' Second case: the cell is wider than the strip but no taller than the image. The left
            ' and right pieces have zero width and the middle piece covers the whole cell.
            drgtrec = New Rectangle(t_lft, t_top, rect.Left, r.Height)
            g.DrawImage(obj, drgtrec, srcrec, GraphicsUnit.Pixel)
            'teken het midden
            srcrec = New Rectangle(d_lft + rect.Left, d_top, drgt - (rect.Left - rect.Right), obj.Height)
            drgtrec = New Rectangle(t_lft + rect.Left, t_top, r.Width - (rect.Left - rect.Right), r.Height)
            g.DrawImage(obj, drgtrec, srcrec, GraphicsUnit.Pixel)
            'teken de rechtse deel
            srcrec = New Rectangle(d_lft + (drgt - rect.Right), d_top, rect.Right, obj.Height)
            drgtrec = New Rectangle(t_lft + (r.Width - rect.Right), t_top, rect.Right, r.Height)
            g.DrawImage(obj, drgtrec, srcrec, GraphicsUnit.Pixel)
        ElseIf r.Height <= obj.Height AndAlso r.Width <= drgt Then
            ' Third case: the cell fits inside the image both ways. The strip, minus its bottom
            ' pixel row, is scaled straight onto the cell.
            srcrec = New Rectangle((index - 1) * drgt, 0, drgt, obj.Height - 1)
            g.DrawImage(obj, New Rectangle(t_lft, t_top, r.Width, r.Height), srcrec, GraphicsUnit.Pixel)
        ElseIf r.Height > obj.Height AndAlso r.Width > drgt Then
            'de linker top
            srcrec = New Rectangle(d_lft, d_top, rect.Left, rect.Top)
            ' Fourth case: the cell is larger both ways. With rect at zero, the corner and edge
            ' pieces below all have a zero width or height, and only the final middle piece
            ' stretches the whole strip over the cell.
            drgtrec = New Rectangle(t_lft, t_top, rect.Left, rect.Top)
            g.DrawImage(obj, drgtrec, srcrec, GraphicsUnit.Pixel)
            'de linker bottom
            srcrec = New Rectangle(d_lft, d_top + (obj.Height - rect.Bottom), rect.Left, rect.Bottom)
            drgtrec = New Rectangle(t_lft, t_top + (r.Height - rect.Bottom), rect.Left, rect.Bottom)
            g.DrawImage(obj, drgtrec, srcrec, GraphicsUnit.Pixel)
            'de linker midden
            srcrec = New Rectangle(d_lft, d_top + rect.Top, rect.Left, obj.Height - (rect.Top - rect.Bottom))
            drgtrec = New Rectangle(t_lft, t_top + rect.Top, rect.Left, r.Height - (rect.Top - rect.Bottom))
            g.DrawImage(obj, drgtrec, srcrec, GraphicsUnit.Pixel)
            'teken de boven midden
            srcrec = New Rectangle(d_lft + rect.Left, d_top, drgt - (rect.Left - rect.Right), rect.Top)
            drgtrec = New Rectangle(t_lft + rect.Left, t_top, r.Width - (rect.Left - rect.Right), rect.Top)
            g.DrawImage(obj, drgtrec, srcrec, GraphicsUnit.Pixel)
            'de rechter top
            srcrec = New Rectangle(d_lft + (drgt - rect.Right), d_top, rect.Right, rect.Top)
            drgtrec = New Rectangle(t_lft + (r.Width - rect.Right), t_top, rect.Right, rect.Top)
            g.DrawImage(obj, drgtrec, srcrec, GraphicsUnit.Pixel)
            'teken de rechter midden
            srcrec = New Rectangle(d_lft + (drgt - rect.Right), d_top + rect.Top, rect.Right, obj.Height - (rect.Top - rect.Bottom))
            drgtrec = New Rectangle(t_lft + (r.Width - rect.Right), t_top + rect.Top, rect.Right, r.Height - (rect.Top - rect.Bottom))
            g.DrawImage(obj, drgtrec, srcrec, GraphicsUnit.Pixel)
            'de rechter bottom
            srcrec = New Rectangle(d_lft + (drgt - rect.Right), d_top + (obj.Height - rect.Bottom), rect.Right, rect.Bottom)
            drgtrec = New Rectangle(t_lft + (r.Width - rect.Right), t_top + (r.Height - rect.Bottom), rect.Right, rect.Bottom)
            g.DrawImage(obj, drgtrec, srcrec, GraphicsUnit.Pixel)
            'teken de bottom midden
            srcrec = New Rectangle(d_lft + rect.Left, d_top + (obj.Height - rect.Bottom), drgt - (rect.Left - rect.Right), rect.Bottom)
            drgtrec = New Rectangle(t_lft + rect.Left, t_top + (r.Height - rect.Bottom), r.Width - (rect.Left - rect.Right), rect.Bottom)
            g.DrawImage(obj, drgtrec, srcrec, GraphicsUnit.Pixel)
            'teken de middel midden
            srcrec = New Rectangle(d_lft + rect.Left, d_top + rect.Top, drgt - (rect.Left - rect.Right), obj.Height - (rect.Top - rect.Bottom))
            drgtrec = New Rectangle(t_lft + rect.Left, t_top + rect.Top, r.Width - (rect.Left - rect.Right), r.Height - (rect.Top - rect.Bottom))
            g.DrawImage(obj, drgtrec, srcrec, GraphicsUnit.Pixel)
        End If
        Return
    End Sub

    'control the text behavior
    Private Function HAlignWithin(ByVal alignThis As Size, ByVal withinThis As Rectangle, ByVal align As ContentAlignment) As Rectangle

        ' If align shares a bit with anyRight, the box is pushed flush to the right edge. If it
        ' shares one with anyCenter, the spare width is split, rounded through CInt. Example: X
        ' 10, width 100 and text width 40 give 10 + 61 / 2 = 40.5, which CInt rounds to the even
        ' 40. The width then shrinks to the text width. A text wider than the cell gets a start
        ' left of the cell rather than being clipped here.
        If (align And anyRight) <> 0 Then
            withinThis.X = withinThis.X + (withinThis.Width - alignThis.Width)
        ElseIf (align And anyCenter) <> 0 Then
            withinThis.X = CInt(withinThis.X + (withinThis.Width - alignThis.Width + 1) / 2)
        End If
        withinThis.Width = alignThis.Width
        Return withinThis
    End Function

    ''' <summary>
    ''' Vertical counterpart of HAlignWithin. anyBottom pins the box to the bottom, and anyMiddle
    ''' centres it with the same +1 and CInt rounding. The height then becomes the text height.
    ''' Example: Y 0, height 24 and text height 15 give (24 - 15 + 1) / 2 = 5.
    ''' </summary>
    Private Function VAlignWithin(ByVal alignThis As Size, ByVal withinThis As Rectangle, ByVal align As ContentAlignment) As Rectangle

        If (align And anyBottom) <> 0 Then
            withinThis.Y = withinThis.Y + (withinThis.Height - alignThis.Height)
        ElseIf (align And anyMiddle) <> 0 Then
            withinThis.Y = CInt(withinThis.Y + (withinThis.Height - alignThis.Height + 1) / 2)
        End If
        withinThis.Height = alignThis.Height
        Return withinThis
    End Function

#End Region

#Region " Hit the Tab on Datagridview "
    ''' <summary>
    ''' Reads the raw key code in msg.WParam rather than keyData, so modifier keys do not change the
    ''' outcome: Enter, Shift+Enter and Ctrl+Enter all become a Tab. Returning True marks the key as
    ''' handled, so the base grid never sees it.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If msg.WParam.ToInt32 = CInt(Keys.Return) Then
            ' SendKeys queues a Tab to the active control, so Enter moves to the next cell instead
            ' of dropping to the next row.
            SendKeys.Send("{Tab}")
            Return True
        End If
        If msg.WParam.ToInt32 = CInt(Keys.Escape) Then
            ' Calls the grid's CancelEdit, which discards the uncommitted value in the current
            ' cell; its Boolean result is not checked.
            CancelEdit()
            Return True
        End If
        If msg.WParam.ToInt32 = CInt(Keys.Insert) Then
            Try
                ' Adding rows throws for a data-bound grid. There the empty Catch turns Insert
                ' into a no-op, yet the key still counts as handled.
                Me.Rows.Add()
            Catch ex As Exception
            End Try

            Return True
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
#End Region

#Region "Control Behaviour"
    ''' <summary>
    ''' Records which row was being edited when an editing control appeared. SelectionChanged uses
    ''' it to pull the current cell back to that row.
    ''' </summary>
    Private Sub EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs)
        m_EditingRow = Me.CurrentRow.Index
    End Sub

    Private Sub SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The field is reset before CurrentCell is assigned, because that assignment can raise
        ' SelectionChanged again. With the field already at -1, the nested call does nothing
        ' instead of repeating the jump.
        If m_EditingRow >= 0 Then
            Dim CurrentEditingRow As Integer = m_EditingRow
            m_EditingRow = -1
            ' The column stays the one that is now current; only the row moves back.
            Me.CurrentCell = Me.Rows(CurrentEditingRow).Cells(Me.CurrentCell.ColumnIndex)
        End If
    End Sub
#End Region

#Region "Add Lookup,textbox,checkbox"
    ''' <summary>
    ''' Stores a lookup configuration in the Shared stucLookup. It does not touch any column, so it
    ''' applies to whichever lookup cell is edited next, in any grid. The HeaderText argument is the
    ''' value stored in ConnStr, which the lookup editor receives as its ConnectionString.
    ''' </summary>
    Public Sub AddLookupData(ByVal ColumnName As String, ByVal HeaderText As String, ByVal SetQuerry As String, _
                                ByVal WhereClause As String, ByVal ReturnValue As String, Optional ByVal RankingField As String = "", _
                                Optional ByVal AssemblyName As String = "", Optional ByVal FormName As String = "", Optional ByVal btextValidating As Boolean = True)
        stucLookup.columnName = ColumnName
        stucLookup.ConnStr = HeaderText
        stucLookup.QueryStr = SetQuerry
        stucLookup.WhereStr = WhereClause
        stucLookup.ReturnValue = ReturnValue
        stucLookup.AssemblyName = AssemblyName
        stucLookup.FormName = FormName
        stucLookup.RankingField = RankingField
        stucLookup.textValidating = btextValidating
    End Sub

    ''' <summary>
    ''' Writes Shared number settings used by every number-box column. A Maxlength of 0, the
    ''' default, leaves the editor's MaxLength unchanged, because FnumberboxCell copies it only when
    ''' it is non-zero.
    ''' </summary>
    Public Sub AddNumberBox(ByVal bAllowNegative As Boolean, ByVal iDecimalPoint As Integer, Optional ByVal Maxlength As Integer = 0)
        stucNumberBox.AllowNegative = bAllowNegative
        stucNumberBox.DecimalPoint = iDecimalPoint
        stucNumberBox.Maxlength = Maxlength
    End Sub
#End Region

#Region "Datagridview Row Validations"
    ''' <summary>
    ''' Only forwards to the base class; nothing extra happens when an edit starts.
    ''' </summary>
    Protected Overrides Sub OnCellBeginEdit(ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs)
        MyBase.OnCellBeginEdit(e)
    End Sub

    ''' <summary>
    ''' Rows marked red elsewhere are recoloured Aqua once they pass row validation.
    ''' MyBase.OnRowValidated runs only inside that branch, so RowValidated handlers are raised only
    ''' for rows that were red.
    ''' </summary>
    Protected Overrides Sub OnRowValidated(ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        Try
            If Not Me.CurrentRow Is Nothing Then
                If Me.CurrentRow.DefaultCellStyle.BackColor = Drawing.Color.Red Then
                    Me.CurrentRow.DefaultCellStyle.BackColor = Drawing.Color.Aqua
                    MyBase.OnRowValidated(e)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Protected Overrides Sub OnCellEndEdit(ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        ' Clears a row error that OnCellValidating may have set. This runs only after validation
        ' has let the edit end.
        Rows.Item(e.RowIndex).ErrorText = String.Empty
        ' Every edited cell, whatever its column type, receives the shared stucLookup.dgvCellTag.
        ' The lookup editor last wrote that value, so a non-lookup cell gets whatever the most
        ' recent lookup edit left there.
        Rows.Item(e.RowIndex).Cells(e.ColumnIndex).Tag = stucLookup.dgvCellTag
        MyBase.OnCellEndEdit(e)
    End Sub

    ''' <summary>
    ''' Finds the rule row whose Name equals the column name. Exactly one match is required; zero or
    ''' duplicate rows skip all checks. A required column with empty text gets 'Empty Text'. The
    ''' type code then picks a checker whose True result means failure, which replaces the error
    ''' with the rule's message and cancels. Example: code '0' with '12a' fails Integer.TryParse, so
    ''' the cell stays in edit with the rule's message on the row.
    ''' </summary>
    Protected Overrides Sub OnCellValidating(ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs)
        Try
            Dim i As Integer = dtValidation.Rows.Count - 1
            If i <> -1 Then
                Dim s As Integer = 0
                Dim blnchk As Boolean = False

                ' The filter matches on the column's Name property, not its header text, and sees
                ' only current rows, not deleted ones.
                Dim vws As New DataView(dtValidation, "Name='" & Me.Columns(e.ColumnIndex).Name & "'", Nothing, DataViewRowState.CurrentRows) 'set DataView of validation columns name
                If vws.Count = 1 Then
                    'null checking
                    If CBool(vws(0)(1)) = True AndAlso String.IsNullOrEmpty(e.FormattedValue.ToString) Then
                        Me.Rows(e.RowIndex).ErrorText = "Empty Text"
                        e.Cancel = True
                    End If

                    'data-type checking
                    Select Case vws(0)(2).ToString
                        Case "" 'at least 1 value filled in
                            'do nothing

                        Case "0" 'validate for integers
                            blnchk = IsNumericInt(e.FormattedValue.ToString)

                        Case "1" 'validate for doubles
                            blnchk = IsNumericDouble(e.FormattedValue.ToString)

                        Case "2" 'validate for email
                            blnchk = IsEmail(e.FormattedValue.ToString)

                        Case "3"  'validate for dates
                            blnchk = IsDate(e.FormattedValue.ToString)

                    End Select

                    ' blnchk stays False for an empty or unknown code, so then only the required
                    ' check can cancel. An empty value under codes '0' to '3' fails its checker,
                    ' even in a column that is not required, and the rule's message replaces
                    ' 'Empty Text'.
                    If blnchk = True Then ' mean cancel
                        Me.Rows(e.RowIndex).ErrorText = vws(0)(3).ToString ' set error msg from validation table
                        e.Cancel = blnchk
                    End If
                End If
            End If
            ' The base method runs after the checks, so CellValidating handlers see e.Cancel
            ' already set by the rules.
            MyBase.OnCellValidating(e)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the text does not parse, matching OnCellValidating's rule that True means
    ''' reject. NumberStyles.Any with a Nothing provider uses the current culture, so in an en-US
    ''' culture '1,234.5' and '(12)' both parse and are accepted.
    ''' </summary>
    Private Function IsNumericDouble(ByVal ValueToCheck) As Boolean
        Dim bin As Double = 0.0
        Return Not Double.TryParse(ValueToCheck.ToString, System.Globalization.NumberStyles.Any, Nothing, bin)
    End Function

    ''' <summary>
    ''' Same inverted result as IsNumericDouble. NumberStyles.Any also allows a decimal point, so
    ''' '12.0' parses while '12.5' fails because its fraction is not zero. Values beyond the Integer
    ''' range fail too.
    ''' </summary>
    Private Function IsNumericInt(ByVal ValueToCheck) As Boolean
        Dim bin As Integer = 0
        Return Not Integer.TryParse(ValueToCheck.ToString, System.Globalization.NumberStyles.Any, Nothing, bin)
    End Function

    Private Function IsEmail(ByVal ValueToCheck) As Boolean
        Return Not System.Text.RegularExpressions.Regex.IsMatch(ValueToCheck.ToString, "^([\w-]+\.)*?[\w-]+@[\w-]+\.([\w-]+\.)*?[\w]+$")
    End Function

    ''' <summary>
    ''' Returns True when the text does not match. The pattern wants one or two digits whose last
    ''' digit is 1-9, a separator, one or two digits, another separator and a four-digit year
    ''' starting with 1 or 2. Each separator is '/', '-' or, through the unescaped dot, any single
    ''' character. The numbers are not range-checked. Example: '3/12/2020' passes and '2020-12-03'
    ''' is rejected.
    ''' </summary>
    Private Function IsDate(ByVal ValueToCheck) As Boolean
        Return Not System.Text.RegularExpressions.Regex.IsMatch(ValueToCheck.ToString, "^[0-2]?[1-9](/|-|.)[0-3]?[0-9](/|-|.)[1-2][0-9][0-9][0-9]$")
    End Function
#End Region

#Region "Right Click Context On DataGridView"
    ''' <summary>
    ''' Only the right button opens GridOption, at the click point, and only when
    ''' DataGridContextMenu is True. The copy items are disabled for a grid that cannot add rows or
    ''' that is data-bound; this handler never enables them again.
    ''' </summary>
    Private Sub DralaNor_DataGridViewEntry_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick
        If DGVContextMenu = True Then
            Select Case e.Button
                Case Windows.Forms.MouseButtons.Left
                Case Windows.Forms.MouseButtons.Middle
                Case Windows.Forms.MouseButtons.Right
                    ' The print item sets the menu's opacity to 0 before showing its dialog; this
                    ' line makes the menu visible again for the next opening.
                    GridOption.Opacity = 100
                    If Not Me.AllowUserToAddRows Then
                        ToolCopy.Enabled = False
                        ToolCopyAll.Enabled = False
                    End If
                    If Not Me.DataSource Is Nothing Then
                        ToolCopy.Enabled = False
                        ToolCopyAll.Enabled = False
                    End If
                    GridOption.Show(Me, e.X, e.Y)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Acts on the menu item whose Selected flag is set, by its position. 0 deletes the current
    ''' row, 1 deletes all rows, 2 adds a row, 3 prints the parent form, 4 copies the current row, 5
    ''' copies all rows and 6 pastes. Reordering or inserting menu items therefore changes which
    ''' action runs. An exception that escapes a case closes the menu and refreshes the grid.
    ''' </summary>
    Private Sub GridOption_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridOption.Click
        Try
            Dim parentfrm As Form = Nothing
            Dim mnu As ContextMenuStrip = CType(sender, ContextMenuStrip)
            Dim i As Integer
            For i = 0 To mnu.Items.Count - 1
                If mnu.Items.Item(i).Selected = True Then
                    Select Case i
                        Case 0
                            Try
                                ' The event fires before removal. A failed removal, such as on the
                                ' uncommitted new row, is swallowed after handlers have already
                                ' run.
                                RaiseEvent RowDelete_Click()
                                Me.Rows.RemoveAt(CurrentRow.Index)
                            Catch ex As Exception
                            End Try
                            Me.Refresh()
                        Case 1
                            Try
                                RaiseEvent RowDeleteAll_Click()
                                ' Rows.Clear throws on a data-bound grid; the Catch then removes
                                ' the rows one at a time instead.
                                Me.Rows.Clear()
                                Me.Refresh()
                            Catch ex As Exception
                                Me.Refresh()
                                Dim j As Integer
                                ' Walks from the second-to-last row down to 0, leaving the final
                                ' row in place; when AllowUserToAddRows is on, that row is the
                                ' new-row placeholder. Removing from the bottom keeps the lower
                                ' indexes valid. Example: Count 5 removes indexes 3, 2, 1 and 0.
                                For j = Me.Rows.Count - 2 To 0 Step -1
                                    Me.Rows.RemoveAt(Me.Rows(j).Index)
                                Next
                                Me.Refresh()
                            End Try
                            Me.Refresh()
                            GridOption.Close()
                            Me.Refresh()
                        Case 2
                            ' On a bound grid this throws, and the outer Catch closes the menu.
                            Me.Rows.Add()
                            Me.Refresh()
                        Case 3
                            ' Hides the still-open menu while the print dialog and the preview are
                            ' up; the MouseClick handler makes it visible again.
                            mnu.Opacity = 0
                            Dim ctl As Object = Me.Parent
                            ' Climbs the Parent chain until a Form is found. CType throws for any
                            ' other control, and the Catch moves one level up. If no Form is
                            ' found, parentfrm stays Nothing.
                            While (ctl IsNot Nothing)
                                Try
                                    parentfrm = CType(ctl, Form)
                                    Exit While
                                Catch ex As Exception
                                    ctl = ctl.parent
                                End Try
                            End While
                            If PrintDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                                PrintForm.PrinterSettings = PrintDialog.PrinterSettings

                                PrintForm.Form = parentfrm
                                ' PrintForm shows parentfrm in a print preview using the printer
                                ' chosen in PrintDialog; refreshing repaints the form before it is
                                ' captured.
                                PrintForm.PrintAction = Drawing.Printing.PrintAction.PrintToPreview
                                PrintForm.Form.Refresh()
                                PrintForm.Print()
                            End If
                        Case 4
                            If ToolCopy.Enabled = True Then
                                ' The buffer is rebuilt before each copy, so a single-row copy
                                ' discards anything copied earlier.
                                pgInitializeContextMenuDGV()
                                If pgCopyRow() = True Then
                                    ToolPaste.Enabled = True
                                    blnCopyRow = True
                                    blnCopyAllRow = False
                                    ' The caption counts one row for a single-row copy;
                                    ' pgCopyAllRow writes its own count into the caption.
                                    ToolPaste.Text = "Paste (1)"
                                Else
                                    ToolPaste.Text = "Paste"
                                    ToolPaste.Enabled = False
                                End If
                            End If
                            Me.Refresh()
                            GridOption.Close()
                            Me.Refresh()
                        Case 5
                            If ToolCopyAll.Enabled = True Then
                                pgInitializeContextMenuDGV()
                                If pgCopyAllRow() = True Then
                                    ToolPaste.Enabled = True
                                    blnCopyRow = False
                                    blnCopyAllRow = True
                                Else
                                    ToolPaste.Text = "Paste"
                                    ToolPaste.Enabled = False
                                End If
                            End If
                            Me.Refresh()
                            GridOption.Close()
                            Me.Refresh()
                        Case 6
                            If ToolPaste.Enabled = True Then
                                Dim thdProcess As Thread = Nothing
                                ' BackgroundProcessBar runs on a background thread while the paste
                                ' itself runs on the UI thread. SplashFrom.LoadingCircle1 is
                                ' switched off in Finally once the paste is done.
                                thdProcess = New Thread(AddressOf BackgroundProcessBar)
                                Me.Cursor = Cursors.WaitCursor
                                thdProcess.Priority = ThreadPriority.Highest
                                thdProcess.IsBackground = True
                                thdProcess.Start()
                                Try
                                    ' BeginInit/EndInit, plus SuspendLayout on the grid and its
                                    ' parent, bracket the paste. The parent is disabled meanwhile,
                                    ' so it takes no input while cells are filled.
                                    CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
                                    Me.SuspendLayout()
                                    Me.Parent.SuspendLayout()
                                    Me.Parent.Enabled = False
                                    ' After a successful copy exactly one flag is True. With both
                                    ' False, nothing is pasted.
                                    If blnCopyRow = True And blnCopyAllRow = False Then
                                        pgPasteRow()
                                    ElseIf blnCopyRow = False And blnCopyAllRow = True Then
                                        pgPasteAllRow()
                                    End If
                                    CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
                                    Me.ResumeLayout(False)
                                    Me.Parent.ResumeLayout(False)
                                    Me.Parent.Enabled = True
                                    Thread.Sleep(1000) 'Pause to show progress bar runs
                                Catch ex As Exception
                                    Thread.ResetAbort()
                                    Thread.Sleep(1000)
                                    SplashFrom.LoadingCircle1.Active = False
                                Finally
                                    ' Finally restores the cursor and stops the loading circle on
                                    ' both paths; DoEvents lets pending messages run before the
                                    ' menu closes.
                                    Me.Cursor = Cursors.Default
                                    Application.DoEvents()
                                    SplashFrom.LoadingCircle1.Active = False
                                End Try
                            End If

                            Me.Refresh()
                            GridOption.Close()
                            Me.Refresh()
                    End Select
                End If
            Next
        Catch ex As Exception
            GridOption.Close()
            Me.Refresh()
        End Try
    End Sub

    ''' <summary>
    ''' Makes dgContextMenu's columns mirror this grid's: same count and order, named after each
    ''' column, or by its index when the name is empty. A column Tag is carried over only when it
    ''' converts to a non-empty string; a Nothing Tag fails inside the Try and is skipped. The copy
    ''' and paste routines address both grids by the same column index and rely on this matching
    ''' order.
    ''' </summary>
    Private Sub pgInitializeContextMenuDGV()
        Dim i As Integer
        Dim Columnsname As String
        If Not dgContextMenu Is Nothing Then
            dgContextMenu.Rows.Clear()
            dgContextMenu.Columns.Clear()
        Else
            dgContextMenu = New DataGridView
        End If
        With Me
            For i = 0 To .Columns.Count - 1
                Columnsname = ""
                Try
                    If .Columns(i).Name.Length > 0 Then
                        Columnsname = .Columns(i).Name
                    Else
                        Columnsname = CStr(i)
                    End If
                Catch ex As Exception
                    Columnsname = CStr(i)
                End Try
                ' The buffer column just added sits at index i because the buffer starts empty and
                ' both grids are walked in the same order. The Tag copy below relies on that.
                dgContextMenu.Columns.Add(Columnsname, Columnsname)
                Try
                    If CStr(.Columns(i).Tag).Length > 0 Then
                        dgContextMenu.Columns(i).Tag = .Columns(i).Tag
                    End If
                Catch ex As Exception
                End Try
            Next
        End With
    End Sub

    ''' <summary>
    ''' Copies the current row into a new buffer row. It refuses when every cell is Nothing or an
    ''' empty string: the empty count is compared with the column count, and a match builds the
    ''' NoCopyData message with the 1-based row number. Example: a 4-column row holding '', Nothing,
    ''' '' and '' counts 4 and is refused. Nothing cells stay blank in the buffer. A cell Tag is
    ''' copied only when its column has a non-empty Tag. Returns False on refusal or on any error.
    ''' </summary>
    Private Function pgCopyRow() As Boolean
        Dim iColCount As Integer, iNullCount As Integer = 0, iNewRow As Integer = 0
        Dim sMesg As String

        Try
            pgCopyRow = True
            With Me
                Try
                    For iColCount = 0 To .Columns.Count - 1
                        If Not (.CurrentRow.Cells(iColCount).Value Is Nothing) Then
                            If CStr(.CurrentRow.Cells(iColCount).Value) = "" Then
                                iNullCount = iNullCount + 1
                            End If
                        Else
                            iNullCount = iNullCount + 1
                        End If
                    Next
                Catch ex As Exception
                    ' Reached when there is no CurrentRow or a cell value cannot be converted to a
                    ' string.
                    gclsError.gf_ErrorHandler("SelectRow", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    pgCopyRow = False
                    Exit Function
                End Try
                If iNullCount = .Columns.Count Then
                    sMesg = gclsError.gf_GetError("NoCopyData1") & " " & CStr(.CurrentRow.Index + 1) & " " & _
                        gclsError.gf_GetError("NoCopyData2")
                    gclsError.gf_ErrorHandler(sMesg)
                    pgCopyRow = False
                    Exit Function
                End If
                dgContextMenu.Rows.Add()
                iNewRow = dgContextMenu.Rows.Count - 1
                For iColCount = 0 To .Columns.Count - 1
                    If (.CurrentRow.Cells(iColCount).Value) IsNot Nothing Then
                        dgContextMenu.Rows(iNewRow).Cells(iColCount).Value = .CurrentRow.Cells(iColCount).Value
                        Try
                            If CStr(.Columns(iColCount).Tag).Length > 0 Then
                                dgContextMenu.Rows(iNewRow).Cells(iColCount).Tag = .CurrentRow.Cells(iColCount).Tag
                            End If
                        Catch ex As Exception
                        End Try
                    End If
                Next
            End With
        Catch ex As Exception
            pgCopyRow = False
        End Try
    End Function

    ''' <summary>
    ''' Copies every row that has at least one cell that is not Nothing, DBNull or an empty string,
    ''' keeping each row at its own index in the buffer. Skipped rows leave blank buffer rows at
    ''' those positions. iCount counts the all-empty rows; if it equals Rows.Count, the
    ''' NoCopyAllData message appears and False is returned. An empty grid returns False without a
    ''' message.
    ''' </summary>
    Private Function pgCopyAllRow() As Boolean
        Dim i As Integer, iCount As Integer = 0, iNullCount As Integer = 0, j As Integer
        Try
            pgCopyAllRow = True
            With Me
                If .Rows.Count > 0 Then
                    ' Adds one row fewer than Rows.Count. The loop below then writes buffer rows 0
                    ' through Rows.Count - 1, using the same index as the source row.
                    dgContextMenu.Rows.Add(.Rows.Count - 1)
                    For i = 0 To .Rows.Count - 1
                        iNullCount = 0
                        For j = 0 To .Columns.Count - 1
                            If (.Rows(i).Cells(j).Value) IsNot Nothing Then
                                If .Rows(i).Cells(j).Value IsNot DBNull.Value Then
                                    If CStr(.Rows(i).Cells(j).Value) = "" Then
                                        iNullCount = iNullCount + 1
                                    End If
                                Else
                                    iNullCount = iNullCount + 1
                                End If
                            Else
                                iNullCount = iNullCount + 1
                            End If
                        Next
                        If iNullCount <> .Columns.Count Then
                            For j = 0 To .Columns.Count - 1
                                If (.Rows(i).Cells(j).Value) IsNot Nothing Then
                                    dgContextMenu.Rows.Item(i).Cells(j).Value = .Rows.Item(i).Cells(j).Value
                                    Try
                                        If CStr(.Columns(j).Tag).Length > 0 Then
                                            dgContextMenu.Rows.Item(i).Cells(j).Tag = .Rows.Item(i).Cells(j).Tag
                                        End If
                                    Catch ex As Exception
                                    End Try
                                End If
                            Next
                        Else
                            iCount = iCount + 1
                        End If
                    Next
                    If iCount = .Rows.Count Then
                        gclsError.gf_ErrorHandler("NoCopyAllData", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        pgCopyAllRow = False
                        Exit Function
                    End If
                    If (.Rows.Count - iCount) > 0 Then
                        ' Example: 6 rows, 2 of them all empty, give the caption 'Paste (4)'.
                        ToolPaste.Text = "Paste (" & CStr(.Rows.Count - iCount) & ")"
                    End If
                Else
                    pgCopyAllRow = False
                End If
            End With
        Catch ex As Exception
            pgCopyAllRow = False
        End Try
    End Function

    ''' <summary>
    ''' Checks whether the current row already holds data. iNullCount serves as a flag here and
    ''' becomes 1 at the first cell that is not Nothing, DBNull or empty. A row with data is pasted
    ''' over only after the Overwrite prompt returns Yes; an empty row is filled without asking. The
    ''' caller ignores the return value.
    ''' </summary>
    Private Function pgPasteRow() As Boolean
        Dim iColCount As Integer, iNullCount As Integer = 0

        Try
            With Me
                Try
                    For iColCount = 0 To .Columns.Count - 1
                        If Not (.CurrentRow.Cells(iColCount).Value Is Nothing) Then
                            If .CurrentRow.Cells(iColCount).Value IsNot DBNull.Value Then
                                If CStr(.CurrentRow.Cells(iColCount).Value) <> "" Then
                                    iNullCount = iNullCount + 1
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                Catch ex As Exception
                    ' Shown when there is no current row to paste into.
                    gclsError.gf_ErrorHandler("SelectPasteRow", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Function
                End Try
            End With
            With dgContextMenu
                If iNullCount > 0 Then
                    If gclsError.gf_DialogResult("Overwrite") = DialogResult.Yes Then
                        pgPasteRowDetail()
                    End If
                Else
                    pgPasteRowDetail()
                End If
            End With
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Writes each non-empty buffer row into the current row, column by column, copying a Tag
    ''' wherever its buffer column has a non-empty Tag. Every buffer row targets the same current
    ''' row, so with several non-empty buffer rows the last one wins. Hidden columns are shown for
    ''' the duration and hidden again at the end from their saved indexes. The Selected toggling
    ''' moves a marker one cell ahead as each column is written, ending on the first visible column.
    ''' </summary>
    Private Sub pgPasteRowDetail()
        ' Holds up to 16 hidden column indexes as strings. A 17th hidden column raises an index
        ' error that goes to the MsgBox catch before the re-hide loop runs, leaving those columns
        ' shown.
        Dim iColSncTracker(15) As String
        Dim iColCount As Integer, iNullCount As Integer, p As Integer, iColSnc As Integer
        Dim iFirstVisible As Integer
        Try
            With Me
                ' The first visible column is found before hidden columns are unhidden, so the
                ' selection ends on a column that was already visible.
                For iColCount = 0 To .Columns.Count - 1
                    If .Columns(iColCount).Visible = True Then
                        iFirstVisible = iColCount
                        Exit For
                    End If
                Next
            End With
            p = 0
            With Me
                For iColCount = 0 To .Columns.Count - 1
                    If .Columns(iColCount).Visible = False Then
                        .Columns(iColCount).Visible = True
                        iColSncTracker(p) = CStr(iColCount) 'save column not visible
                        p = p + 1
                    End If
                Next
            End With
            With dgContextMenu
                For iColCount = 0 To .Rows.Count - 1
                    iNullCount = 0
                    For iColSnc = 0 To dgContextMenu.Columns.Count - 1
                        If Not (dgContextMenu.Rows(iColCount).Cells(iColSnc).Value Is Nothing) Then
                            If dgContextMenu.Rows(iColCount).Cells(iColSnc).Value IsNot DBNull.Value Then
                                If CStr(dgContextMenu.Rows(iColCount).Cells(iColSnc).Value) = "" Then
                                    iNullCount = iNullCount + 1
                                End If
                            Else
                                iNullCount = iNullCount + 1
                            End If
                        Else
                            iNullCount = iNullCount + 1
                        End If
                    Next
                    If Not iNullCount = dgContextMenu.Columns.Count Then
                        CurrentRow.Cells(0).Selected = True
                        For iColSnc = 0 To dgContextMenu.Columns.Count - 1
                            If CurrentRow.Cells(iColSnc).Selected = True Then
                                If iColSnc < dgContextMenu.Columns.Count - 1 Then
                                    CurrentRow.Cells(iColSnc + 1).Selected = True
                                Else
                                    CurrentRow.Cells(iColSnc - 1).Selected = True
                                End If
                            End If
                            ' Columns are matched by index, so if columns were added to the grid
                            ' after the copy, only the first buffer-count columns receive values.
                            CurrentRow.Cells(iColSnc).Value = dgContextMenu.Rows(iColCount).Cells(iColSnc).Value
                            Try
                                If CStr(dgContextMenu.Columns(iColSnc).Tag).Length > 0 Then
                                    CurrentRow.Cells(iColSnc).Tag = dgContextMenu.Rows(iColCount).Cells(iColSnc).Tag
                                End If
                            Catch ex As Exception
                            End Try
                            CurrentRow.Cells(iColSnc).Selected = True
                            If iColSnc < dgContextMenu.Columns.Count - 1 Then
                                CurrentRow.Cells(iColSnc + 1).Selected = True
                            Else
                                CurrentRow.Cells(iColSnc - 1).Selected = True
                            End If
                        Next
                        CurrentRow.Cells(iFirstVisible).Selected = True
                    End If
                Next
            End With
            ' Stops at the first empty slot, which marks the end of the saved indexes.
            For iColCount = 0 To iColSncTracker.Length - 1
                If (Not iColSncTracker(iColCount) Is Nothing) AndAlso CStr(iColSncTracker(iColCount)).Length > 0 Then
                    Me.Columns(CInt(iColSncTracker(iColCount))).Visible = False
                Else
                    Exit For
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Pastes the buffer as rows at the bottom. The start row iRow is the last row; a row is added
    ''' first if that row has a selected cell or a non-empty value, so existing data is not
    ''' overwritten. Enough rows are then added for the whole buffer, and buffer row k goes to row
    ''' iRow + k. Bound grids add rows through DataSource late-bound, expecting it to expose
    ''' Rows.Add. Example: an unbound grid with rows 0-2, the last empty and unselected, and a 4-row
    ''' buffer gets buffer rows 0-3 in rows 2-5.
    ''' </summary>
    Private Function pgPasteAllRow() As Boolean
        Dim iColCount As Integer, iPointer As Integer, iRow As Integer = 0, iNullCount As Integer, p As Integer, iColSnc As Integer
        Dim blnSel As Boolean = False
        ' iUnselected plays the same role as iColSncTracker in pgPasteRowDetail: it holds up to 16
        ' saved hidden column indexes.
        Dim iUnselected(15) As String, iFirstVisible As Integer
        Try
            With Me
                iRow = .Rows.Count - 1
                For p = 0 To .Columns.Count - 1
                    ' A selected cell in the last row counts as occupied; failing that, any
                    ' non-empty value in the row does, as checked next.
                    If .Rows.Item(iRow).Cells(p).Selected = True Then
                        blnSel = True
                        If DataSource Is Nothing Then
                            ' One row is added, as DataSource.Rows.Add() adds one to a bound grid.
                            .Rows.Add()
                        Else
                            DataSource.Rows.Add()
                        End If
                        iRow = .Rows.Count - 1
                        Exit For
                    End If
                Next
                If blnSel = False Then
                    For p = 0 To .Columns.Count - 1
                        If Not .Rows.Item(iRow).Cells(p).Value Is Nothing Then
                            If CStr(.Rows.Item(iRow).Cells(p).Value) <> "" Then
                                If DataSource Is Nothing Then
                                    .Rows.Add()
                                Else
                                    DataSource.Rows.Add()
                                End If
                                iRow = .Rows.Count - 1
                                Exit For
                            End If
                        End If
                    Next
                End If
                For iColCount = 0 To .Columns.Count - 1
                    If .Columns(iColCount).Visible = True Then
                        iFirstVisible = iColCount
                        Exit For
                    End If
                Next

                iPointer = 0
                For iColCount = 0 To .Columns.Count - 1
                    If .Columns(iColCount).Visible = False Then
                        .Columns(iColCount).Visible = True
                        iUnselected(iPointer) = CStr(iColCount) 'save column not visible
                        iPointer = iPointer + 1
                    End If
                Next
            End With
            With dgContextMenu
                If DataSource Is Nothing Then
                    ' Adds one row fewer than the buffer's Rows.Count, because row iRow itself
                    ' receives buffer row 0.
                    Rows.Add(.Rows.Count - 1)
                Else
                    ' A bound grid gets the same count, buffer Rows.Count - 1 additions, through
                    ' its DataSource.
                    For iColCount = 0 To dgContextMenu.Rows.Count - 2
                        DataSource.Rows.Add()
                    Next
                End If
                For iColCount = 0 To .Rows.Count - 1
                    iNullCount = 0
                    For iColSnc = 0 To .Columns.Count - 1
                        If Not dgContextMenu.Rows.Item(iColCount).Cells(iColSnc).Value Is Nothing Then
                            If dgContextMenu.Rows.Item(iColCount).Cells(iColSnc).Value IsNot DBNull.Value Then
                                If CStr(dgContextMenu.Rows.Item(iColCount).Cells(iColSnc).Value) = "" Then
                                    iNullCount = iNullCount + 1
                                End If
                            Else
                                iNullCount = iNullCount + 1
                            End If
                        Else
                            iNullCount = iNullCount + 1
                        End If
                    Next
                    ' Buffer rows whose cells are all Nothing, DBNull or empty are skipped, so
                    ' their target row stays blank.
                    If Not iNullCount = dgContextMenu.Columns.Count Then
                        Rows(iRow + iColCount).Cells(0).Selected = True
                        For iColSnc = 0 To dgContextMenu.Columns.Count - 1
                            If Rows(iRow + iColCount).Cells(iColSnc).Selected = True Then
                                If iColSnc < dgContextMenu.Columns.Count - 1 Then
                                    Rows.Item(iRow + iColCount).Cells(iColSnc + 1).Selected = True
                                Else
                                    Rows.Item(iRow + iColCount).Cells(iColSnc - 1).Selected = True
                                End If
                            End If
                            ' Buffer row k lands in row iRow + k, matched by the same column index
                            ' as the copy.
                            Rows(iRow + iColCount).Cells(iColSnc).Value = dgContextMenu.Rows(iColCount).Cells(iColSnc).Value
                            Try
                                If CStr(dgContextMenu.Columns(iColSnc).Tag).Length > 0 Then
                                    Rows(iRow + iColCount).Cells(iColSnc).Tag = dgContextMenu.Rows(iColCount).Cells(iColSnc).Tag
                                End If
                            Catch ex As Exception
                            End Try
                            Rows(iRow + iColCount).Cells(iColSnc).Selected = True
                            If iColSnc < dgContextMenu.Columns.Count - 1 Then
                                Rows.Item(iRow + iColCount).Cells(iColSnc + 1).Selected = True
                            Else
                                Rows.Item(iRow + iColCount).Cells(iColSnc - 1).Selected = True
                            End If
                        Next
                        Rows(iRow + iColCount).Cells(iFirstVisible).Selected = True
                    End If
                Next
            End With
            ' Re-hides the columns that were unhidden above, stopping at the first unused slot.
            For iColCount = 0 To iUnselected.Length - 1
                If (Not iUnselected(iColCount) Is Nothing) AndAlso CStr(iUnselected(iColCount)).Length > 0 Then
                    Columns(CInt(iUnselected(iColCount))).Visible = False
                Else
                    Exit For
                End If
            Next
        Catch ex As Exception
        End Try
    End Function

#End Region

#Region "Set First Display VerticalScrollRowIndex by User Choose"
    ''' <summary>
    ''' Saves the current top row for SetBack_UserChoose_first_VerticalScrollRowIndex_Display. An
    ''' empty grid leaves the previously saved value untouched.
    ''' </summary>
    Public Sub Get_UserChoose_first_VerticalScrollRowIndex_Display()
        With Me
            If .Rows.Count > 0 Then iUserSelectedFirstDisplayRowIndex = .FirstDisplayedScrollingRowIndex
        End With
    End Sub

    ''' <summary>
    ''' The saved index is not rechecked against the current rows, so it must still be a valid,
    ''' visible row when this is called.
    ''' </summary>
    Public Sub SetBack_UserChoose_first_VerticalScrollRowIndex_Display()
        With Me
            If .Rows.Count > 0 Then .FirstDisplayedScrollingRowIndex = iUserSelectedFirstDisplayRowIndex
        End With
    End Sub
#End Region

#Region "Auto Scroll Datagridview when looping"
    ''' <summary>
    ''' Keeps the row being processed in a loop near the middle of the view. iScrollIndex is half
    ''' the fully shown rows. When the row lies above the first half of the view, or in the lower
    ''' half, the top row moves to the row index minus that half, floored at 0. Example: with 20
    ''' rows shown, top 0 and row 15, 15 is at or past 0 + 20 - 10, so the top becomes 5. The ByRef
    ''' argument is not changed.
    ''' </summary>
    Public Sub AutoChanged_VerticalScrollRowIndex_Display_ByLoop(ByRef iLoopRowIndex As Integer)
        Dim iScrollIndex As Integer
        Dim itmp As Integer
        With Me
            ' CInt rounds half to even, so 21 displayed rows give 10.
            iScrollIndex = CInt(.DisplayedRowCount(False) / 2)
            If (.FirstDisplayedScrollingRowIndex + iScrollIndex) > (.Rows.Item(iLoopRowIndex).Index) OrElse _
            (.FirstDisplayedScrollingRowIndex + .DisplayedRowCount(False) - iScrollIndex) <= (.Rows.Item(iLoopRowIndex).Index) Then
                itmp = (.Rows.Item(iLoopRowIndex).Index)
                itmp = Math.Max(itmp - iScrollIndex, 0)
                ' The grid cannot scroll a hidden row to the top, so a hidden target leaves the
                ' view as it is.
                If .Rows(itmp).Visible = True Then .FirstDisplayedScrollingRowIndex = itmp
            End If
        End With
    End Sub
#End Region

    ''' <summary>
    ''' The members are numbered 0 to 3 in order, which lines up with the string type codes '0' to
    ''' '3' that OnCellValidating reads from dtValidation column 2.
    ''' </summary>
    Public Enum ValidationStyle
        NumericInt

        NumericDouble

        Email
        TrxDate
    End Enum

    ''' <summary>
    ''' Lookup configuration held in the Shared stucLookup. AddLookupData fills ConnStr through
    ''' textValidating. The lookup editor writes dgvCellTag on leave and after validation, and
    ''' OnCellEndEdit reads it.
    ''' </summary>
    Public Structure sLookup
        Public ConnStr As String
        Public QueryStr As String
        Public WhereStr As String
        Public ReturnValue As String
        Public RankingField As String
        Public columnName As String
        Public dgvCellTag As String
        Public AssemblyName As String
        Public FormName As String
        Public textValidating As Boolean
        Public strDataType As String
    End Structure

    ''' <summary>
    ''' Number-editor settings held in stucNumberBox. DecimalPoint and AllowNegative are reapplied
    ''' at each edit; Maxlength only when it is non-zero.
    ''' </summary>
    Public Structure sNumberBox
        Public AllowNegative As Boolean
        Public DecimalPoint As Integer
        Public Maxlength As Integer
    End Structure

#Region "Lookup Column"
    ''' <summary>
    ''' Column whose cells are LookupCell instances, edited with LookupEditingControl.
    ''' </summary>
    Public Class LookupColumn
        Inherits DataGridViewColumn
        Public Sub New()
            MyBase.New(New LookupCell)
        End Sub
        Public Overrides Property CellTemplate() As DataGridViewCell
            Get
                Return MyBase.CellTemplate
            End Get
            Set(ByVal value As DataGridViewCell)
                ' IsAssignableFrom is called on the incoming type. So the check accepts Nothing,
                ' LookupCell itself, or a base type that LookupCell derives from; anything else
                ' raises InvalidCastException. The other column classes below check their cell
                ' types the same way.
                If Not value Is Nothing AndAlso Not value.GetType().IsAssignableFrom(GetType(LookupCell)) Then
                    Throw New InvalidCastException("Must be a LookupCell")
                End If
                MyBase.CellTemplate = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Text cell whose values are stored as strings and edited with LookupEditingControl.
    ''' </summary>
    Public Class LookupCell
        Inherits FMerge_EditingTextBoxCell
        Public Sub New()
            Me.Style.ForeColor = Color.Black
        End Sub

        ''' <summary>
        ''' The grid can reuse an editing control between edits. So the shared lookup settings are
        ''' copied only while the control's ConnectionString is still empty, and
        ''' PrepareEditingControlForEdit reloads them on each edit in any case. A DBNull value shows
        ''' as empty text and skips the settings copy.
        ''' </summary>
        Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)
            MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
            Dim ctl As LookupEditingControl = _
            CType(Me.DataGridView.EditingControl, LookupEditingControl)
            If Not IsDBNull(Me.Value) Then
                If ctl.ConnectionString = "" Then
                    ctl.ConnectionString = stucLookup.ConnStr
                    ctl.SetQuerry = stucLookup.QueryStr
                    ctl.WhereClause = stucLookup.WhereStr
                    ctl.ReturnValue = stucLookup.ReturnValue
                    ctl.assemblyName = stucLookup.AssemblyName
                    ctl.AddFormName = stucLookup.FormName
                    ctl.StarRankingField = stucLookup.RankingField
                    ctl.AllowTextValidating = stucLookup.textValidating
                    ctl.bLoadForm = True
                    ctl.bLoadForm = True
                End If
                ctl.Text = CStr(Me.Value)
            Else
                ctl.Text = ""
            End If
        End Sub
        Public Overrides ReadOnly Property EditType() As Type
            Get
                Return GetType(LookupEditingControl)
            End Get
        End Property
        Public Overrides ReadOnly Property ValueType() As Type
            Get
                Return GetType(String)
            End Get
        End Property

        ''' <summary>
        ''' Editing control for lookup cells, built on DralaNor_LookUp. When focus leaves, and again
        ''' after validation, it writes the shown text to the cell Value and the result of
        ''' Item(stucLookup.columnName) to the cell Tag. All of its settings come from the Shared
        ''' stucLookup, so every lookup column in every grid uses the last AddLookupData call.
        ''' </summary>
        Public Class LookupEditingControl
            Inherits FMerge_LookUp
            Implements IDataGridViewEditingControl
            Public Sub New()
                Me.valueChanged = False
            End Sub

            ''' <summary>
            ''' Leaving the editor marks the cell dirty and raises TextChanged. With textValidating
            ''' on, the cell Value is set from ReturnID using the lookup form's current row, with
            ''' fallbacks when that fails, and dgvCellTag is updated for OnCellEndEdit. The last two
            ''' lines then set Value to the shown text and Tag from this control, so the shown text
            ''' is what the cell ends with. Base OnLeave is not called, and every error is
            ''' swallowed.
            ''' </summary>
            Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
                Try
                    Me.valueChanged = True
                    Me.EditingControlDataGridView.NotifyCurrentCellDirty(True)
                    MyBase.OnTextChanged(e)
                    If stucLookup.textValidating = True Then
                        Try
                            If Me.Text <> "" Then
                                ' When the lookup grid's cell has a Tag, that Tag is used as the
                                ' input to ReturnID in preference to the cell's displayed Value.
                                If frmLookUpDGV.dgvLookUp.CurrentRow.Cells.Item(stucLookup.columnName).Tag IsNot Nothing Then
                                    Me.dataGridView.CurrentCell.Value = ReturnID(CStr(frmLookUpDGV.dgvLookUp.CurrentRow.Cells.Item(stucLookup.columnName).Tag), stucLookup.columnName)
                                Else
                                    Me.dataGridView.CurrentCell.Value = ReturnID(CStr(frmLookUpDGV.dgvLookUp.CurrentRow.Cells.Item(stucLookup.columnName).Value), stucLookup.columnName)
                                End If
                            End If
                        Catch ex As Exception
                            ' Fallback when the current lookup row cannot be read. The first
                            ' lookup row's Tag is tried first. Next comes the cell's existing Tag,
                            ' when the shown text equals the cell value and
                            ' Me.Text(stucLookup.columnName) differs from that Tag. Otherwise
                            ' Me.Text(stucLookup.columnName) is used.
                            If Not Me.Text Is Nothing AndAlso Me.Text <> "" Then
                                If frmLookUpDGV.dgvLookUp.Rows(0).Cells.Item(stucLookup.columnName).Tag IsNot Nothing Then
                                    Me.dataGridView.CurrentCell.Value = ReturnID(CStr(frmLookUpDGV.dgvLookUp.Rows(0).Cells.Item(stucLookup.columnName).Tag), stucLookup.columnName)
                                ElseIf Me.Text = Me.dataGridView.CurrentCell.Value And Not Me.Text(stucLookup.columnName) = Me.dataGridView.CurrentCell.Tag Then
                                    Me.dataGridView.CurrentCell.Value = ReturnID(CStr(Me.dataGridView.CurrentCell.Tag), stucLookup.columnName)
                                Else
                                    Me.dataGridView.CurrentCell.Value = ReturnID(Me.Text(stucLookup.columnName), stucLookup.columnName)
                                End If
                            End If
                        End Try
                        stucLookup.dgvCellTag = Me.Text(stucLookup.columnName)
                        ' drHidden is filled from drWithText only while it is still Nothing, so a
                        ' hidden row already set on the lookup form is kept.
                        If frmLookUpDGV.drHidden Is Nothing Then
                            frmLookUpDGV.drHidden = frmLookUpDGV.drWithText
                        End If
                    End If
                    Me.dataGridView.CurrentCell.Value = Me.Text
                    Me.dataGridView.CurrentCell.Tag = Me.Text(stucLookup.columnName)
                Catch ex As Exception
                End Try
            End Sub

            ''' <summary>
            ''' Repeats the OnLeave sequence once validation has succeeded, so the cell's Value and
            ''' Tag are written again from the editor.
            ''' </summary>
            Protected Overrides Sub OnValidated(ByVal e As System.EventArgs)
                Try
                    Me.valueChanged = True
                    Me.EditingControlDataGridView.NotifyCurrentCellDirty(True)
                    MyBase.OnTextChanged(e)
                    If stucLookup.textValidating = True Then
                        Try
                            If Me.Text <> "" Then
                                If frmLookUpDGV.dgvLookUp.CurrentRow.Cells.Item(stucLookup.columnName).Tag IsNot Nothing Then
                                    Me.dataGridView.CurrentCell.Value = ReturnID(CStr(frmLookUpDGV.dgvLookUp.CurrentRow.Cells.Item(stucLookup.columnName).Tag), stucLookup.columnName)
                                Else
                                    Me.dataGridView.CurrentCell.Value = ReturnID(CStr(frmLookUpDGV.dgvLookUp.CurrentRow.Cells.Item(stucLookup.columnName).Value), stucLookup.columnName)
                                End If
                            End If
                        Catch ex As Exception
                            If Not Me.Text Is Nothing AndAlso Me.Text <> "" Then
                                If frmLookUpDGV.dgvLookUp.Rows(0).Cells.Item(stucLookup.columnName).Tag IsNot Nothing Then
                                    Me.dataGridView.CurrentCell.Value = ReturnID(CStr(frmLookUpDGV.dgvLookUp.Rows(0).Cells.Item(stucLookup.columnName).Tag), stucLookup.columnName)
                                ElseIf Me.Text = Me.dataGridView.CurrentCell.Value And Not Me.Text(stucLookup.columnName) = Me.dataGridView.CurrentCell.Tag Then
                                    Me.dataGridView.CurrentCell.Value = ReturnID(CStr(Me.dataGridView.CurrentCell.Tag), stucLookup.columnName)
                                Else
                                    Me.dataGridView.CurrentCell.Value = ReturnID(Me.Text(stucLookup.columnName), stucLookup.columnName)
                                End If
                            End If
                        End Try
                        stucLookup.dgvCellTag = Me.Text(stucLookup.columnName)
                        If frmLookUpDGV.drHidden Is Nothing Then
                            frmLookUpDGV.drHidden = frmLookUpDGV.drWithText
                        End If
                    End If
                    Me.dataGridView.CurrentCell.Value = Me.Text
                    Me.dataGridView.CurrentCell.Tag = Me.Text(stucLookup.columnName)
                Catch ex As Exception
                End Try
            End Sub

            Protected Overrides Sub OnCausesValidationChanged(ByVal e As System.EventArgs)
                MyBase.OnCausesValidationChanged(e)
            End Sub

            ''' <summary>
            ''' Marks the cell dirty without raising any event of the base control.
            ''' </summary>
            Protected Sub OnValueChanged(ByVal eventargs As EventArgs)
                ' Notify the DataGridView that the contents of the cell have changed.
                Me.valueChanged = True
                Me.EditingControlDataGridView.NotifyCurrentCellDirty(True)
            End Sub
            ''' <summary>
            ''' Runs when the base lookup control finishes binding its lookup grid. It hides the
            ''' column named by stucLookup.columnName, and the ranking column when one is set. A
            ''' column name missing from that grid throws and is reported in a critical MsgBox.
            ''' </summary>
            Protected Sub DataCompleteBinding(ByVal sender As Object, _
                    ByVal e As DataGridViewBindingCompleteEventArgs) Handles MyBase.DataCompleteBinding
                Try
                    With frmLookUpDGV.dgvLookUp
                        .Columns.Item(stucLookup.columnName).Visible = False
                        If Not stucLookup.RankingField = "" Then
                            .Columns.Item(stucLookup.RankingField).Visible = False
                        End If
                    End With
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical)
                End Try
            End Sub

            ''' <summary>
            ''' Only the font follows the cell style; colours stay as the lookup control sets them.
            ''' </summary>
            Public Sub ApplyCellStyleToEditingControl(ByVal dataGridViewCellStyle _
                    As DataGridViewCellStyle) Implements _
                    IDataGridViewEditingControl.ApplyCellStyleToEditingControl
                Me.Font = dataGridViewCellStyle.Font
            End Sub

            Property EditingControlDataGridView() As DataGridView Implements _
               IDataGridViewEditingControl.EditingControlDataGridView
                Get
                    Return dataGridView
                End Get
                Set(ByVal value As DataGridView)
                    dataGridView = value
                End Set
            End Property

            Property EditingControlFormattedValue() As Object Implements _
                    IDataGridViewEditingControl.EditingControlFormattedValue
                Get
                    Return Me.Text
                End Get
                Set(ByVal value As Object)
                    If TypeOf value Is String Then
                        Me.Text = CStr(value)
                    End If
                End Set
            End Property

            Property EditingControlRowIndex() As Integer Implements _
                   IDataGridViewEditingControl.EditingControlRowIndex
                Get
                    Return Me.rowIndex
                End Get
                Set(ByVal value As Integer)
                    Me.rowIndex = value
                End Set
            End Property

            Property EditingControlValueChanged() As Boolean Implements _
                    IDataGridViewEditingControl.EditingControlValueChanged
                Get
                    Return Me.valueChanged
                End Get
                Set(ByVal value As Boolean)
                    Me.valueChanged = value
                End Set
            End Property

            ''' <summary>
            ''' True keeps a key in the editor rather than letting the grid act on it. Arrow, Home,
            ''' End and page keys stay with the lookup, as do the exact combinations Q, Shift+9,
            ''' Shift+5, Shift+3 and Shift+7. Every other key returns False and is left to the grid.
            ''' </summary>
            Function EditingControlWantsInputKey(ByVal keyData As System.Windows.Forms.Keys, ByVal dataGridViewWantsInputKey As Boolean) _
                    As Boolean Implements _
                    IDataGridViewEditingControl.EditingControlWantsInputKey
                Select Case keyData And Keys.KeyCode
                    Case Keys.Left, Keys.Up, Keys.Down, Keys.Right, _
                        Keys.Home, Keys.End, Keys.PageDown, Keys.PageUp
                        Return True
                    Case Else
                        Select Case keyData
                            Case Keys.Q, Keys.Shift Or Keys.D9, Keys.Shift Or Keys.D5, Keys.Shift Or Keys.D3, Keys.Shift Or Keys.D7
                                Return True
                            Case Else
                                Return False
                        End Select

                End Select
            End Function

            ReadOnly Property EditingPanelCursor() As Cursor Implements _
                    IDataGridViewEditingControl.EditingPanelCursor
                Get
                    Return MyBase.Cursor
                End Get
            End Property

            Function GetEditingControlFormattedValue(ByVal context As _
                    DataGridViewDataErrorContexts) As Object Implements _
                    IDataGridViewEditingControl.GetEditingControlFormattedValue
                Return EditingControlFormattedValue
            End Function

            ''' <summary>
            ''' Runs as each edit starts. The shared lookup settings are reapplied and
            ''' SqlClientQuerry is called, so the editor uses the latest AddLookupData values even
            ''' when it was created for an earlier edit.
            ''' </summary>
            Public Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) Implements _
          IDataGridViewEditingControl.PrepareEditingControlForEdit
                Me.ConnectionString = stucLookup.ConnStr
                Me.SetQuerry = stucLookup.QueryStr
                Me.WhereClause = stucLookup.WhereStr
                Me.ReturnValue = stucLookup.ReturnValue
                Me.assemblyName = stucLookup.AssemblyName
                Me.AddFormName = stucLookup.FormName
                Me.StarRankingField = stucLookup.RankingField
                Me.AllowTextValidating = stucLookup.textValidating
                Me.bLoadForm = True
                Me.SqlClientQuerry()
                Me.bLoadForm = True
            End Sub

            ReadOnly Property RepositionEditingControlOnValueChange() As Boolean _
                    Implements _
                    IDataGridViewEditingControl.RepositionEditingControlOnValueChange
                Get
                    Return False
                End Get
            End Property

            Private valueChanged As Boolean
            Private rowIndex As Integer
            Private dataGridView As DataGridView
        End Class
    End Class
#End Region

#Region "Calendar Column"
    ''' <summary>
    ''' Column whose cells are CalendarCell instances, edited with a DateTimePicker.
    ''' </summary>
    Public Class CalendarColumn
        Inherits DataGridViewColumn
        Public Sub New()
            MyBase.New(New CalendarCell)
        End Sub
        Public Overrides Property CellTemplate() As DataGridViewCell
            Get
                Return MyBase.CellTemplate
            End Get
            Set(ByVal value As DataGridViewCell)
                If Not value Is Nothing AndAlso Not value.GetType().IsAssignableFrom(GetType(CalendarCell)) Then
                    Throw New InvalidCastException("Must be a CalendarCell")
                End If
                MyBase.CellTemplate = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Date-valued cell shown as dd/MMM/yyyy; new rows default to the current date and time.
    ''' </summary>
    Public Class CalendarCell
        Inherits FMerge_EditingTextBoxCell

        Public Sub New()
            ' Set the format. 
            Me.Style.Format = "dd/MMM/yyyy"
        End Sub

        ''' <summary>
        ''' Entering edit mode on an empty or DBNull cell writes Now into the cell itself before the
        ''' picker is set, so merely opening the editor fills in a value.
        ''' </summary>
        Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)
            MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
            Dim ctl As CalendarEditingControl = _
                    CType(Me.DataGridView.EditingControl, CalendarEditingControl)
            If Me.Value Is Nothing OrElse IsDBNull(Me.Value) Then
                Me.Value = Now
            End If
            ctl.Value = CDate(Me.Value)
        End Sub

        Public Overrides ReadOnly Property EditType() As Type
            Get
                ' Return the type of the editing contol that CalendarCell uses.
                Return GetType(CalendarEditingControl)
            End Get
        End Property

        Public Overrides ReadOnly Property ValueType() As Type
            Get
                ' Return the type of the value that CalendarCell contains.
                Return GetType(Date)
            End Get
        End Property

        Public Overrides ReadOnly Property DefaultNewRowValue() As Object
            Get
                ' Use the current date and time as the default value.
                Return Date.Now
            End Get
        End Property

    End Class
    ''' <summary>
    ''' DateTimePicker editor with the same format as the cell. It reports changes through
    ''' OnValueChanged and passes its value to the grid as text.
    ''' </summary>
    Public Class CalendarEditingControl
        Inherits DateTimePicker
        Implements IDataGridViewEditingControl
        Public Sub New()
            Me.valueChanged = False
            Me.Format = DateTimePickerFormat.Custom
            Me.CustomFormat = "dd/MMM/yyyy"
        End Sub

        Protected Overrides Sub OnValueChanged(ByVal eventargs As EventArgs)
            ' Notify the DataGridView that the contents of the cell
            ' have changed.
            Me.valueChanged = True
            Me.EditingControlDataGridView.NotifyCurrentCellDirty(True)
            MyBase.OnValueChanged(eventargs)
        End Sub

        Public Sub ApplyCellStyleToEditingControl(ByVal dataGridViewCellStyle _
                As DataGridViewCellStyle) Implements _
                IDataGridViewEditingControl.ApplyCellStyleToEditingControl
            Me.Font = dataGridViewCellStyle.Font
            Me.CalendarForeColor = dataGridViewCellStyle.ForeColor
            Me.CalendarMonthBackground = dataGridViewCellStyle.BackColor
        End Sub

        Property EditingControlDataGridView() As DataGridView Implements _
           IDataGridViewEditingControl.EditingControlDataGridView
            Get
                Return dataGridView
            End Get
            Set(ByVal value As DataGridView)
                dataGridView = value
            End Set
        End Property

        ''' <summary>
        ''' The getter returns Value.ToString(), so the grid receives the full date and time in the
        ''' current culture's format, not dd/MMM/yyyy. The setter parses with DateTime.Parse and
        ''' throws FormatException on text it cannot read; non-string values are ignored.
        ''' </summary>
        Property EditingControlFormattedValue() As Object Implements _
                IDataGridViewEditingControl.EditingControlFormattedValue
            Get
                Return Me.Value.ToString()
            End Get
            Set(ByVal value As Object)
                If TypeOf value Is String Then
                    Me.Value = DateTime.Parse(CStr(value))
                End If
            End Set
        End Property

        Property EditingControlRowIndex() As Integer Implements _
               IDataGridViewEditingControl.EditingControlRowIndex
            Get
                Return Me.rowIndex
            End Get
            Set(ByVal value As Integer)
                Me.rowIndex = value
            End Set
        End Property

        Property EditingControlValueChanged() As Boolean Implements _
                IDataGridViewEditingControl.EditingControlValueChanged
            Get
                Return Me.valueChanged
            End Get
            Set(ByVal value As Boolean)
                Me.valueChanged = value
            End Set
        End Property

        Function EditingControlWantsInputKey(ByVal keyData As System.Windows.Forms.Keys, ByVal dataGridViewWantsInputKey As Boolean) _
                As Boolean Implements _
                IDataGridViewEditingControl.EditingControlWantsInputKey
            ' Let the DateTimePicker handle the keys listed.
            Select Case keyData And Keys.KeyCode
                Case Keys.Left, Keys.Up, Keys.Down, Keys.Right, _
                        Keys.Home, Keys.End, Keys.PageDown, Keys.PageUp
                    Return True
                Case Else
                    Return False
            End Select
        End Function

        ReadOnly Property EditingPanelCursor() As Cursor Implements _
                IDataGridViewEditingControl.EditingPanelCursor
            Get
                Return MyBase.Cursor
            End Get
        End Property

        Function GetEditingControlFormattedValue(ByVal context As _
                DataGridViewDataErrorContexts) As Object Implements _
                IDataGridViewEditingControl.GetEditingControlFormattedValue
            Return EditingControlFormattedValue
        End Function

        Public Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) Implements _
          IDataGridViewEditingControl.PrepareEditingControlForEdit

            ' No preparation needs to be done.
        End Sub

        ReadOnly Property RepositionEditingControlOnValueChange() As Boolean _
                Implements _
                IDataGridViewEditingControl.RepositionEditingControlOnValueChange
            Get
                Return False
            End Get
        End Property

        Private valueChanged As Boolean

        Private rowIndex As Integer
        Private dataGridView As DataGridView

    End Class
#End Region

#Region "Progress Column"
    ''' <summary>
    ''' Image column whose cells draw a percentage bar.
    ''' </summary>
    Public Class ProgressColumn
        Inherits DataGridViewImageColumn
        Public Sub New()
            CellTemplate = New DataGridViewProgressCell()
        End Sub
    End Class
    Public Class DataGridViewProgressCell
        Inherits DataGridViewImageCell
        Public Sub New()
            ' Enforce the value type to be an Integer
            ValueType = Type.GetType("Integer")
        End Sub

        ''' <summary>
        ''' The Static bitmap is created once and shared by every progress cell, whatever value each
        ''' one holds.
        ''' </summary>
        Protected Overrides Function GetFormattedValue( _
            ByVal value As Object, _
            ByVal rowIndex As Integer, _
            ByRef cellStyle As DataGridViewCellStyle, _
            ByVal valueTypeConverter As TypeConverter, _
            ByVal formattedValueTypeConverter As TypeConverter, _
            ByVal context As DataGridViewDataErrorContexts) As Object

            ' Return a Bitmap with a width of 1 

            ' This facilitates the drawing of background colors for 
            ' the composite control, and ensures that invalidates will function properly
            Static b As New Bitmap(1, 1, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
            Return b
        End Function

        ''' <summary>
        ''' The value is read as a whole percent. A value of 40 fills 40% of the cell width minus 4
        ''' pixels, inset 2 pixels, so a 100-pixel cell gets a 36-pixel bar, and '40%' is drawn 6
        ''' pixels in. Values above 100 are not capped: 150 gives a 146-pixel bar. Zero or negative
        ''' values draw only the text, in the selection colour for the current row. A Nothing value
        ''' counts as 0.
        ''' </summary>
        Protected Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal clipBounds As System.Drawing.Rectangle, _
                ByVal cellBounds As System.Drawing.Rectangle, ByVal rowIndex As Integer, _
                ByVal cellState As DataGridViewElementStates, ByVal value As Object, _
                ByVal formattedValue As Object, ByVal errorText As String, _
                ByVal cellStyle As DataGridViewCellStyle, _
                ByVal advancedBorderStyle As DataGridViewAdvancedBorderStyle, _
                ByVal paintParts As DataGridViewPaintParts)

            Dim iValue As Integer = CInt(value)
            ' The / operator divides as Double, so 40 / 100 keeps its fraction as 0.4 rather than
            ' becoming 0.
            Dim fPercent As Single = CSng(iValue / 100)
            Dim backColorBrush As Brush = New SolidBrush(cellStyle.BackColor)
            Dim foreColorBrush As Brush = New SolidBrush(cellStyle.ForeColor)

            ' Call the base paint method
            MyBase.Paint( _
                g, _
                clipBounds, _
                cellBounds, _
                rowIndex, _
                cellState, _
                value, _
                formattedValue, _
                errorText, _
                cellStyle, _
                advancedBorderStyle, _
                paintParts)

            If fPercent > 0.0 Then
                ' Draw the progress bar and the text
                g.FillRectangle( _
                    New SolidBrush(Color.FromArgb(163, 189, 242)), _
                    cellBounds.X + 2, _
                    cellBounds.Y + 2, _
                    Convert.ToInt32((fPercent * cellBounds.Width - 4)), _
                    cellBounds.Height - 4)
                g.DrawString( _
                    iValue.ToString() & "%", _
                    cellStyle.Font, _
                    foreColorBrush, _
                    cellBounds.X + 6, _
                    cellBounds.Y + 2)
            Else
                ' draw the text
                If Me.DataGridView.CurrentCell IsNot Nothing AndAlso _
                        Me.DataGridView.CurrentCell.RowIndex = rowIndex Then
                    g.DrawString( _
                        iValue.ToString() & "%", _
                        cellStyle.Font, _
                        New SolidBrush(cellStyle.SelectionForeColor), _
                        cellBounds.X + 6, _
                        cellBounds.Y + 2)
                Else
                    g.DrawString(iValue.ToString() & "%", cellStyle.Font, foreColorBrush, cellBounds.X + 6, cellBounds.Y + 2)
                End If
            End If

        End Sub
    End Class
#End Region

#Region "Masked Text Column"
    ''' <summary>
    ''' Holds the mask string that each new MaskedTextEditingControl copies in its constructor;
    ''' every masked column in the process shares it.
    ''' </summary>
    Public Class mskn
        Public Shared msk As String = ""
    End Class
    Public Class MaskedTextColumn
        Inherits DataGridViewColumn
        Public Sub New()
            MyBase.New(New MaskedTextCell())
        End Sub
        ''' <summary>
        ''' Sets the shared mask for editors created after this call; an editor the grid has already
        ''' built keeps the mask it was created with.
        ''' </summary>
        Public Sub maskA(ByVal m As String)
            mskn.msk = m
        End Sub
        Public Overrides Property CellTemplate() As DataGridViewCell
            Get
                Return MyBase.CellTemplate
            End Get
            Set(ByVal value As DataGridViewCell)
                If Not value Is Nothing AndAlso Not value.GetType().IsAssignableFrom(GetType(MaskedTextCell)) Then
                    Throw New InvalidCastException("Must be a MaskedTextCell")
                End If
                MyBase.CellTemplate = value
            End Set
        End Property

    End Class
    ''' <summary>
    ''' String cell edited through a MaskedTextBox whose mask comes from mskn.msk.
    ''' </summary>
    Public Class MaskedTextCell
        Inherits FMerge_EditingTextBoxCell
        Public Sub New()
            Me.Style.ForeColor = Color.RoyalBlue
        End Sub

        Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)
            MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
            Dim ctl As MaskedTextEditingControl = _
            CType(Me.DataGridView.EditingControl, MaskedTextEditingControl)
            ctl.Text = CStr(Me.Value)
        End Sub
        Public Overrides ReadOnly Property EditType() As Type
            Get
                Return GetType(MaskedTextEditingControl)
            End Get
        End Property
        Public Overrides ReadOnly Property ValueType() As Type
            Get
                Return GetType(String)
            End Get
        End Property

        Public Class MaskedTextEditingControl
            Inherits MaskedTextBox
            Implements IDataGridViewEditingControl
            Private valueChanged As Boolean
            Private rowIndex As Integer
            Private dataGridView As DataGridView

            Public Sub New()
                Me.Mask = mskn.msk
            End Sub
            ''' <summary>
            ''' Leaving the editor marks the cell dirty and raises TextChanged. Base OnLeave is not
            ''' called, so Leave handlers on this control do not run.
            ''' </summary>
            Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
                Me.valueChanged = True
                Me.EditingControlDataGridView.NotifyCurrentCellDirty(True)
                MyBase.OnTextChanged(e)
            End Sub
            Public Sub ApplyCellStyleToEditingControl(ByVal dataGridViewCellStyle _
                    As DataGridViewCellStyle) Implements _
                    IDataGridViewEditingControl.ApplyCellStyleToEditingControl
                Me.Font = dataGridViewCellStyle.Font
            End Sub
            Property EditingControlDataGridView() As DataGridView Implements _
              IDataGridViewEditingControl.EditingControlDataGridView
                Get
                    Return Me.dataGridView
                End Get
                Set(ByVal value As DataGridView)
                    dataGridView = value
                End Set
            End Property
            Property EditingControlFormattedValue() As Object Implements _
                    IDataGridViewEditingControl.EditingControlFormattedValue
                Get
                    Return Me.Text
                End Get
                Set(ByVal value As Object)
                    If TypeOf value Is String Then
                        Me.Text = CStr(value)
                    End If
                End Set
            End Property
            Property EditingControlRowIndex() As Integer Implements _
                   IDataGridViewEditingControl.EditingControlRowIndex
                Get
                    Return rowIndex
                End Get
                Set(ByVal value As Integer)
                    rowIndex = value
                End Set
            End Property
            Property EditingControlValueChanged() As Boolean Implements _
                    IDataGridViewEditingControl.EditingControlValueChanged
                Get
                    Return valueChanged
                End Get
                Set(ByVal value As Boolean)
                    valueChanged = value
                End Set
            End Property
            Function EditingControlWantsInputKey(ByVal keyData As System.Windows.Forms.Keys, ByVal dataGridViewWantsInputKey As Boolean) _
                    As Boolean Implements _
                    IDataGridViewEditingControl.EditingControlWantsInputKey
                Select Case keyData And Keys.KeyCode
                    Case Keys.Left, Keys.Up, Keys.Down, Keys.Right, _
                        Keys.Home, Keys.End, Keys.PageDown, Keys.PageUp
                        Return True
                    Case Else
                        Return False
                End Select
            End Function
            ReadOnly Property EditingPanelCursor() As Cursor Implements _
                    IDataGridViewEditingControl.EditingPanelCursor
                Get
                    Return MyBase.Cursor
                End Get
            End Property

            Function GetEditingControlFormattedValue(ByVal context As _
                    DataGridViewDataErrorContexts) As Object Implements _
                    IDataGridViewEditingControl.GetEditingControlFormattedValue
                Return EditingControlFormattedValue
            End Function
            Public Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) Implements _
                  IDataGridViewEditingControl.PrepareEditingControlForEdit
            End Sub

            ReadOnly Property RepositionEditingControlOnValueChange() As Boolean _
                    Implements _
                    IDataGridViewEditingControl.RepositionEditingControlOnValueChange
                Get
                    Return False
                End Get
            End Property
        End Class
    End Class
#End Region

#Region " NumberBox Column "
    ''' <summary>
    ''' Column whose cells are FnumberboxCell instances, used for numeric entry.
    ''' </summary>
    Public Class FMerge_NumberBox
        Inherits DataGridViewColumn
        Public Sub New()
            MyBase.New(New FnumberboxCell())
        End Sub

        Public Overrides Property CellTemplate() As DataGridViewCell
            Get
                Return MyBase.CellTemplate
            End Get
            Set(ByVal value As DataGridViewCell)
                If Not value Is Nothing AndAlso Not value.GetType().IsAssignableFrom(GetType(FnumberboxCell)) Then
                    Throw New InvalidCastException("Must be a FnumberboxCell")
                End If
                MyBase.CellTemplate = value
            End Set
        End Property
    End Class

    Public Class FnumberboxCell
        Inherits FMerge_EditingTextBoxCell

        Public Sub New()
            Me.Style.ForeColor = Color.Black
            Me.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        End Sub
        ''' <summary>
        ''' Each edit reapplies the shared number settings. The editor is always set to Decimal, and
        ''' DecimalPoint and AllowNegative come from stucNumberBox. MaxLength is set only when
        ''' stucNumberBox.Maxlength is non-zero, because comparing an Integer with Nothing tests for
        ''' 0. A DBNull value leaves the editor text unset.
        ''' </summary>
        Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)
            MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
            Dim ctl As FNumberBoxEditingControl = _
            CType(Me.DataGridView.EditingControl, FNumberBoxEditingControl)

            ctl.DataType = FMerge_NumberBox_ext.intDataType.Decimal
            ctl.DecimalPoint = stucNumberBox.DecimalPoint
            If stucNumberBox.Maxlength <> Nothing Then
                ctl.MaxLength = stucNumberBox.Maxlength
            End If
            If stucNumberBox.AllowNegative = True Then
                ctl.AllowNegative = FMerge_NumberBox_ext.intNegative.Yes
            Else
                ctl.AllowNegative = FMerge_NumberBox_ext.intNegative.No
            End If
            If Not IsDBNull(Me.Value) Then
                ctl.Text = CStr(Me.Value)
            End If

        End Sub
        Public Overrides ReadOnly Property EditType() As Type
            Get
                Return GetType(FNumberBoxEditingControl)
            End Get
        End Property
        Public Overrides ReadOnly Property ValueType() As Type
            Get
                Return GetType(String)
            End Get
        End Property

        Public Class FNumberBoxEditingControl
            Inherits FMerge_NumberBox_ext
            Implements IDataGridViewEditingControl
            Private valueChanged As Boolean
            Private rowIndex As Integer
            Private dataGridView As DataGridView
            Public Sub New()
                Me.valueChanged = False
            End Sub
            ''' <summary>
            ''' Writes the editor text straight into the current cell, storing exactly '0.00' or '0'
            ''' as an empty string. Other zero spellings such as '0.000' are kept as typed. Example:
            ''' '12.50' is stored as '12.50', while '0' is stored as ''.
            ''' </summary>
            Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
                Me.valueChanged = True
                Me.EditingControlDataGridView.NotifyCurrentCellDirty(True)
                MyBase.OnTextChanged(e)
                If Me.Text = "0.00" Or Me.Text = "0" Then
                    Me.dataGridView.CurrentCell.Value = ""
                Else
                    Me.dataGridView.CurrentCell.Value = Me.Text
                End If
            End Sub

            Protected Sub OnValueChanged(ByVal eventargs As EventArgs)
                ' Notify the DataGridView that the contents of the cell have changed.
                Me.valueChanged = True
                Me.EditingControlDataGridView.NotifyCurrentCellDirty(True)
            End Sub
            Public Sub ApplyCellStyleToEditingControl(ByVal dataGridViewCellStyle _
                    As DataGridViewCellStyle) Implements _
                    IDataGridViewEditingControl.ApplyCellStyleToEditingControl
                Me.Font = dataGridViewCellStyle.Font
            End Sub
            Property EditingControlDataGridView() As DataGridView Implements _
               IDataGridViewEditingControl.EditingControlDataGridView
                Get
                    Return dataGridView
                End Get
                Set(ByVal value As DataGridView)
                    dataGridView = value
                End Set
            End Property
            Property EditingControlFormattedValue() As Object Implements _
                    IDataGridViewEditingControl.EditingControlFormattedValue
                Get
                    Return Me.Text
                End Get
                Set(ByVal value As Object)
                    If TypeOf value Is String Then
                        Me.Text = CStr(value)
                    End If
                End Set
            End Property
            Property EditingControlRowIndex() As Integer Implements _
                   IDataGridViewEditingControl.EditingControlRowIndex
                Get
                    Return Me.rowIndex
                End Get
                Set(ByVal value As Integer)
                    Me.rowIndex = value
                End Set
            End Property
            Property EditingControlValueChanged() As Boolean Implements _
                    IDataGridViewEditingControl.EditingControlValueChanged
                Get
                    Return Me.valueChanged
                End Get
                Set(ByVal value As Boolean)
                    Me.valueChanged = value
                End Set
            End Property

            Function EditingControlWantsInputKey(ByVal keyData As System.Windows.Forms.Keys, ByVal dataGridViewWantsInputKey As Boolean) _
                    As Boolean Implements _
                    IDataGridViewEditingControl.EditingControlWantsInputKey
                ' Besides the navigation keys, the period key and the numeric-keypad decimal key
                ' stay with the editor, so a decimal point can be typed.
                Select Case keyData And Keys.KeyCode
                    Case Keys.Left, Keys.Up, Keys.Down, Keys.Right, _
                    Keys.Home, Keys.End, Keys.PageDown, Keys.PageUp, Keys.OemPeriod, Keys.Decimal
                        Return True
                    Case Else
                        Return False
                End Select
            End Function

            ReadOnly Property EditingPanelCursor() As Cursor Implements _
                    IDataGridViewEditingControl.EditingPanelCursor
                Get
                    Return MyBase.Cursor
                End Get
            End Property
            Function GetEditingControlFormattedValue(ByVal context As _
                    DataGridViewDataErrorContexts) As Object Implements _
                    IDataGridViewEditingControl.GetEditingControlFormattedValue
                Return EditingControlFormattedValue
            End Function
            ''' <summary>
            ''' Repeats the settings applied in InitializeEditingControl, except MaxLength.
            ''' </summary>
            Public Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) Implements _
          IDataGridViewEditingControl.PrepareEditingControlForEdit
                Me.DataType = FMerge_NumberBox_ext.intDataType.Decimal
                Me.DecimalPoint = stucNumberBox.DecimalPoint
                If stucNumberBox.AllowNegative = True Then
                    Me.AllowNegative = FMerge_NumberBox_ext.intNegative.Yes
                Else
                    Me.AllowNegative = FMerge_NumberBox_ext.intNegative.No
                End If
            End Sub
            ReadOnly Property RepositionEditingControlOnValueChange() As Boolean _
                    Implements _
                    IDataGridViewEditingControl.RepositionEditingControlOnValueChange
                Get
                    Return False
                End Get
            End Property
        End Class
    End Class
#End Region

#Region "Link Label Column"
    ''' <summary>
    ''' Column whose cells edit through a LinkLabel and store strings.
    ''' </summary>
    Public Class LinkLabelColumn
        Inherits DataGridViewColumn

        Public Sub New()
            MyBase.New(New LinkLabelCell)
        End Sub
        Public Overrides Property CellTemplate() As DataGridViewCell
            Get
                Return MyBase.CellTemplate
            End Get
            Set(ByVal value As DataGridViewCell)
                If Not value Is Nothing AndAlso Not value.GetType().IsAssignableFrom(GetType(LinkLabelCell)) Then
                    Throw New InvalidCastException("Must be a LinkLabelCell")
                End If
                MyBase.CellTemplate = value
            End Set
        End Property
    End Class

    Public Class LinkLabelCell
        Inherits FMerge_EditingTextBoxCell

        ''' <summary>
        ''' The template cell starts with the value 'Edit' and right-aligned black text.
        ''' </summary>
        Public Sub New()
            Me.Style.ForeColor = Color.Black
            Me.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.Value = "Edit"
        End Sub
        Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)
            MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
            Dim ctl As LinkLabelEditingControl = _
            CType(Me.DataGridView.EditingControl, LinkLabelEditingControl)
            If Not IsDBNull(Me.Value) Then
                ctl.Text = CStr(Me.Value)
            Else
                ctl.Text = ""
            End If
        End Sub
        Public Overrides ReadOnly Property EditType() As Type
            Get
                Return GetType(LinkLabelEditingControl)
            End Get
        End Property
        Public Overrides ReadOnly Property ValueType() As Type
            Get
                Return GetType(String)
            End Get
        End Property

        Public Class LinkLabelEditingControl
            Inherits LinkLabel
            Implements IDataGridViewEditingControl

            Public Sub New()
                Me.valueChanged = False
            End Sub

            Public Sub ApplyCellStyleToEditingControl(ByVal dataGridViewCellStyle _
                    As DataGridViewCellStyle) Implements _
                    IDataGridViewEditingControl.ApplyCellStyleToEditingControl
                Me.Font = dataGridViewCellStyle.Font
            End Sub
            Property EditingControlDataGridView() As DataGridView Implements _
               IDataGridViewEditingControl.EditingControlDataGridView
                Get
                    Return dataGridView
                End Get
                Set(ByVal value As DataGridView)
                    dataGridView = value
                End Set
            End Property

            ''' <summary>
            ''' The setter applies CStr to any value, unlike the other editors here, which ignore
            ''' non-string values.
            ''' </summary>
            Property EditingControlFormattedValue() As Object Implements _
                    IDataGridViewEditingControl.EditingControlFormattedValue
                Get
                    Return Me.Text
                End Get
                Set(ByVal value As Object)
                    Me.Text = CStr(value)
                End Set
            End Property

            Property EditingControlRowIndex() As Integer Implements _
                   IDataGridViewEditingControl.EditingControlRowIndex
                Get
                    Return Me.rowIndex
                End Get
                Set(ByVal value As Integer)
                    Me.rowIndex = value
                End Set
            End Property

            Property EditingControlValueChanged() As Boolean Implements _
                    IDataGridViewEditingControl.EditingControlValueChanged
                Get
                    Return Me.valueChanged
                End Get
                Set(ByVal value As Boolean)
                    Me.valueChanged = value
                End Set
            End Property

            Function EditingControlWantsInputKey(ByVal keyData As System.Windows.Forms.Keys, ByVal dataGridViewWantsInputKey As Boolean) _
                    As Boolean Implements _
                    IDataGridViewEditingControl.EditingControlWantsInputKey
                Select Case keyData And Keys.KeyCode
                    Case Keys.Left, Keys.Up, Keys.Down, Keys.Right, _
                        Keys.Home, Keys.End, Keys.PageDown, Keys.PageUp, Keys.OemPeriod, Keys.Decimal
                        Return True
                    Case Else
                        Return False
                End Select
            End Function

            ReadOnly Property EditingPanelCursor() As Cursor Implements _
                    IDataGridViewEditingControl.EditingPanelCursor
                Get
                    Return MyBase.Cursor
                End Get
            End Property
            Function GetEditingControlFormattedValue(ByVal context As _
                    DataGridViewDataErrorContexts) As Object Implements _
                    IDataGridViewEditingControl.GetEditingControlFormattedValue
                Return EditingControlFormattedValue
            End Function

            Public Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) Implements _
          IDataGridViewEditingControl.PrepareEditingControlForEdit
            End Sub

            ReadOnly Property RepositionEditingControlOnValueChange() As Boolean _
                    Implements _
                    IDataGridViewEditingControl.RepositionEditingControlOnValueChange
                Get
                    Return False
                End Get
            End Property

            Private valueChanged As Boolean
            Private rowIndex As Integer
            Private dataGridView As DataGridView
        End Class
    End Class
#End Region

#Region "Textbox Column"
    ''' <summary>
    ''' Text column built on Ftextboxcell. It has the same name as the text-box control the editor
    ''' inherits from. Inside this class that unqualified name would resolve to this nested column
    ''' class, which is why FTextBoxEditingControl names its base as DrateTix.FMerge_TextBox.
    ''' </summary>
    Public Class FMerge_TextBox
        Inherits DataGridViewColumn
        Public Sub New()
            MyBase.New(New Ftextboxcell())
        End Sub

        Public Overrides Property CellTemplate() As DataGridViewCell
            Get
                Return MyBase.CellTemplate
            End Get
            Set(ByVal value As DataGridViewCell)
                If Not value Is Nothing AndAlso Not value.GetType().IsAssignableFrom(GetType(Ftextboxcell)) Then
                    Throw New InvalidCastException("Must be a FnumberboxCell")
                End If
                MyBase.CellTemplate = value
            End Set
        End Property
    End Class

    Public Class Ftextboxcell
        Inherits FMerge_EditingTextBoxCell

        Public Sub New()
            Me.Style.ForeColor = Color.Black
        End Sub
        Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)
            MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
            Dim ctl As FTextBoxEditingControl = _
            CType(Me.DataGridView.EditingControl, FTextBoxEditingControl)
            ' CStr throws for a DBNull value; the Catch then shows an empty editor.
            Try
                ctl.Text = CStr(Me.Value)
            Catch ex As Exception
                ctl.Text = Nothing
            End Try

        End Sub
        Public Overrides ReadOnly Property EditType() As Type
            Get
                Return GetType(FTextBoxEditingControl)
            End Get
        End Property

        Public Overrides ReadOnly Property ValueType() As Type
            Get
                Return GetType(String)
            End Get
        End Property

        Public Class FTextBoxEditingControl
            Inherits DrateTix.FMerge_TextBox
            Implements IDataGridViewEditingControl
            Private valueChanged As Boolean
            Private rowIndex As Integer
            Private dataGridView As DataGridView

            Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
                Me.valueChanged = True
                Me.EditingControlDataGridView.NotifyCurrentCellDirty(True)
                MyBase.OnTextChanged(e)
            End Sub
            Public Sub ApplyCellStyleToEditingControl(ByVal dataGridViewCellStyle _
                    As DataGridViewCellStyle) Implements _
                    IDataGridViewEditingControl.ApplyCellStyleToEditingControl
                Me.Font = dataGridViewCellStyle.Font
            End Sub
            Property EditingControlDataGridView() As DataGridView Implements _
              IDataGridViewEditingControl.EditingControlDataGridView
                Get
                    Return Me.dataGridView
                End Get
                Set(ByVal value As DataGridView)
                    dataGridView = value
                End Set
            End Property
            Property EditingControlFormattedValue() As Object Implements _
                    IDataGridViewEditingControl.EditingControlFormattedValue
                Get
                    Return Me.Text
                End Get
                Set(ByVal value As Object)
                    If TypeOf value Is String Then
                        Me.Text = CStr(value)
                    End If
                End Set
            End Property
            Property EditingControlRowIndex() As Integer Implements _
                   IDataGridViewEditingControl.EditingControlRowIndex
                Get
                    Return rowIndex
                End Get
                Set(ByVal value As Integer)
                    rowIndex = value
                End Set
            End Property
            Property EditingControlValueChanged() As Boolean Implements _
                    IDataGridViewEditingControl.EditingControlValueChanged
                Get
                    Return valueChanged
                End Get
                Set(ByVal value As Boolean)
                    valueChanged = value
                End Set
            End Property
            Function EditingControlWantsInputKey(ByVal keyData As System.Windows.Forms.Keys, ByVal dataGridViewWantsInputKey As Boolean) _
                    As Boolean Implements _
                    IDataGridViewEditingControl.EditingControlWantsInputKey
                ' Apart from the navigation keys, only the exact combinations Q and Shift+9 stay
                ' with the editor.
                Select Case keyData And Keys.KeyCode
                    Case Keys.Left, Keys.Up, Keys.Down, Keys.Right, _
                        Keys.Home, Keys.End, Keys.PageDown, Keys.PageUp
                        Return True
                    Case Else
                        Select Case keyData
                            Case Keys.Q, Keys.Shift Or Keys.D9
                                Return True
                            Case Else
                                Return False
                        End Select

                End Select
            End Function

            ReadOnly Property EditingPanelCursor() As Cursor Implements _
                    IDataGridViewEditingControl.EditingPanelCursor
                Get
                    Return MyBase.Cursor
                End Get
            End Property

            Function GetEditingControlFormattedValue(ByVal context As _
                    DataGridViewDataErrorContexts) As Object Implements _
                    IDataGridViewEditingControl.GetEditingControlFormattedValue
                Return EditingControlFormattedValue
            End Function
            Public Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) Implements _
          IDataGridViewEditingControl.PrepareEditingControlForEdit

                ' No preparation needs to be done.
            End Sub

            ReadOnly Property RepositionEditingControlOnValueChange() As Boolean _
                    Implements _
                    IDataGridViewEditingControl.RepositionEditingControlOnValueChange
                Get
                    Return False
                End Get
            End Property
        End Class
    End Class
#End Region

#Region "DataGrid画上灰色的Ending Button"
    ''' <summary>
    ''' Button column whose cells can be drawn as disabled.
    ''' </summary>
    Public Class DataGridViewDisableButtonColumn
        Inherits DataGridViewButtonColumn
        Public Sub New()
            CellTemplate = New DataGridViewDisableButtonCell()
        End Sub
    End Class
    ''' <summary>
    ''' Button cell with an Enabled flag that defaults to True. When the flag is False, Paint draws
    ''' a flat cell with grey text instead of calling the base painter; here the flag affects
    ''' painting only.
    ''' </summary>
    Public Class DataGridViewDisableButtonCell
        Inherits DataGridViewButtonCell
        Private enabledValue As Boolean
        Public Property Enabled() As Boolean
            Get
                Return enabledValue
            End Get
            Set(ByVal value As Boolean)
                enabledValue = value
            End Set
        End Property

        ' Override the Clone method so that the Enabled property is copied.
        Public Overrides Function Clone() As Object
            Dim dataGridViewCell As DataGridViewDisableButtonCell = _
                CType(MyBase.Clone, DataGridViewDisableButtonCell)
            dataGridViewCell.Enabled = Me.Enabled
            Return dataGridViewCell
        End Function

        ' By default, enable the button cell.
        Public Sub New()
            enabledValue = True
        End Sub

        Protected Overrides Sub Paint(ByVal graphics As System.Drawing.Graphics, _
            ByVal clipBounds As System.Drawing.Rectangle, _
            ByVal cellBounds As System.Drawing.Rectangle, _
            ByVal rowIndex As Integer, _
            ByVal elementState As DataGridViewElementStates, _
            ByVal value As Object, _
            ByVal formattedValue As Object, _
            ByVal errorText As String, _
            ByVal cellStyle As DataGridViewCellStyle, _
            ByVal advancedBorderStyle As DataGridViewAdvancedBorderStyle, _
            ByVal paintParts As DataGridViewPaintParts)

            ' Disabled path: background and border are painted only when paintParts asks for them.
            ' The formatted text is then drawn in GrayText inside the area left after the border
            ' widths. Example: a 100x24 cell at (0,0) with border widths 0, 0, 1, 1 gives a text
            ' area of (0, 0, 99, 23). The text uses the grid's font, not the cell style's.
            If (Not Me.enabledValue) Then
                ' Draw the cell background, if specified.
                If (paintParts And DataGridViewPaintParts.Background) = _
                    DataGridViewPaintParts.Background Then

                    Dim cellBackground As SolidBrush = _
                        New SolidBrush(cellStyle.BackColor)
                    graphics.FillRectangle(cellBackground, cellBounds)
                    cellBackground.Dispose()

                End If

                ' Draw the cell borders, if specified.
                If (paintParts And DataGridViewPaintParts.Border) = _
                    DataGridViewPaintParts.Border Then

                    PaintBorder(graphics, clipBounds, cellBounds, _
                        cellStyle, advancedBorderStyle)

                End If

                ' Calculate the area in which to draw the button.
                Dim buttonArea As Rectangle = cellBounds
                Dim buttonAdjustment As Rectangle = _
                    Me.BorderWidths(advancedBorderStyle)
                buttonArea.X += buttonAdjustment.X
                buttonArea.Y += buttonAdjustment.Y
                buttonArea.Height -= buttonAdjustment.Height
                buttonArea.Width -= buttonAdjustment.Width

                ' Draw the disabled button text.
                If (TypeOf Me.FormattedValue Is String) Then
                    TextRenderer.DrawText(graphics, _
                        CStr(Me.FormattedValue), _
                        Me.DataGridView.Font, _
                        buttonArea, SystemColors.GrayText)

                End If
            Else
                ' The button cell is enabled, so let the base class 
                ' handle the painting.
                MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, _
                    elementState, value, formattedValue, errorText, _
                    cellStyle, advancedBorderStyle, paintParts)
            End If
        End Sub
    End Class
#End Region

End Class
