' Numeric entry built on an inner TextBox, txtNumber, whose events do the work. KeyPress filters
' each character by DataType, AllowNegative, DecimalPoint and MaxLength, Validated formats the
' value and marks negatives with red parentheses, and GotFocus turns them back into a minus sign
' for editing. The handle-created step formats the starting value once, and the Text property
' formats on every read, so callers get a grouped number rather than the raw inner text. The inner
' box's red ForeColor is the state that Validated and GotFocus share. Unlike the TextBox version,
' formatting runs on every Validated of the inner box, with no entered check.
Imports System.ComponentModel

''' <summary>
''' UserControl hosting txtNumber, docked to fill, with the same key filtering, formatting and
''' red-parentheses display as DralaNor_NumberBox. The digit limit here is the MaxLength property,
''' and Text returns a reformatted value.
''' </summary>
Public Class FMerge_NumberBox_ext
#Region " ENUMS "
    Private intText As Decimal
    Enum intDataType
        [Integer] = 0
        [Decimal] = 1
    End Enum
    Enum intNegative
        Yes = 0
        No = 1
    End Enum
#End Region

    Dim intDecimalPoint As Integer
    Dim intData As Integer
    Dim intAllowNegative As Integer
    ''' <summary>
    ''' Digit limit used by KeyPress, counted on CDbl of the text; 15 unless MaxLength is set.
    ''' </summary>
    Dim intMaxLength As Integer = 15
    ''' <summary>
    ''' Formats the starting value from whatever DataType and DecimalPoint hold when the handle is
    ''' created: empty text becomes 0, shown as "0" for Integer or "0.00" with two decimals.
    ''' </summary>
    Private Sub DralaNor_NumberBox_ext_HandleCreated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.HandleCreated
        With txtNumber
            If .Text = "" Then .Text = 0
            If intData = DataType.Integer Then
                .Text = CDbl(.Text).ToString("N0")
            Else
                .Text = CDbl(.Text).ToString("N" & intDecimalPoint)
                ' Here the UserControl itself, not txtNumber, is passed to
                ' clsExtend.gf_NumBoxFormatNumber for more than five decimals.
                If intDecimalPoint > 5 Then
                    clsExtend.gf_NumBoxFormatNumber(Me, intDecimalPoint, True)
                End If

            End If
            .TextAlign = HorizontalAlignment.Right
        End With
    End Sub
    <Category("DralaNor_Custom"), DefaultValueAttribute("String")> _
    Public Property DecimalPoint() As Integer
        Get
            Return intDecimalPoint
        End Get
        Set(ByVal Value As Integer)
            intDecimalPoint = Value
        End Set
    End Property
    <Category("DralaNor_Custom"), DefaultValueAttribute("String")> _
    Public Property DataType() As intDataType
        Get
            Return intData
        End Get
        Set(ByVal Value As intDataType)
            intData = Value
        End Set
    End Property
    <Category("DralaNor_Custom"), DefaultValueAttribute("String")> _
    Public Property AllowNegative() As intNegative
        Get
            Return intAllowNegative
        End Get
        Set(ByVal Value As intNegative)
            intAllowNegative = Value
        End Set
    End Property
    <Category("DralaNor_Custom"), DefaultValueAttribute("String")> _
    Public Property MaxLength() As Integer
        Get
            Return intMaxLength
        End Get
        Set(ByVal value As Integer)
            intMaxLength = value
        End Set
    End Property
    ''' <summary>
    ''' Backing value for TextboxBackColor; White matches the DefaultValue given on the property.
    ''' </summary>
    Dim BackColour As Color = Color.White
    <Category("DralaNor_Custom"), _
      DefaultValue(GetType(Color), "White")> _
    Public Property TextboxBackColor() As Color
        Get
            Return BackColour
        End Get
        Set(ByVal value As Color)
            BackColour = value

            ' The colour is applied to txtNumber at once, and in the designer the control is
            ' invalidated so the change is redrawn.
            txtNumber.BackColor = BackColour
            If Me.DesignMode Then
                Me.Invalidate()
            End If
        End Set

    End Property
    <Category("DralaNor_Custom"), DefaultValueAttribute("String")> _
    Public Overrides Property Text() As String
        Get
            Try
                ' Reading Text formats the inner value with FormatNumber: with DecimalPoint 2,
                ' "1234.5" gives "1,234.50". The check > "" is a string comparison, true for any
                ' non-empty text.
                If txtNumber.Text > "" Then
                    If intDecimalPoint > 0 And intDecimalPoint < 6 Then
                        Dim strResutl As String
                        strResutl = FormatNumber(txtNumber.Text, intDecimalPoint)
                        Return strResutl
                    Else
                        ' For 0 or more than five decimals, txtNumber and a copy of DecimalPoint
                        ' go to clsExtend.gf_NumBoxFormatNumber, and the result is formatted again
                        ' with that copy; the first FormatNumber result is replaced.
                        Dim strResutl As String
                        strResutl = FormatNumber(txtNumber.Text, intDecimalPoint)
                        Dim intDecimal As Integer = intDecimalPoint
                        clsExtend.gf_NumBoxFormatNumber(txtNumber, intDecimal, False)
                        strResutl = FormatNumber(txtNumber.Text, intDecimal)
                        Return strResutl
                    End If
                Else
                    ' Empty text is returned as it is.
                    Return txtNumber.Text
                End If
            Catch ex As Exception
                ' If formatting fails, reading Text also resets the inner box to 0 and returns
                ' "0", so a read can change the displayed value.
                txtNumber.Text = 0
                Return txtNumber.Text
            End Try
        End Get
        Set(ByVal strp As String)
            ' Writing Text stores the string as given; it is formatted only on validation or the
            ' next read.
            txtNumber.Text = strp
        End Set
    End Property
    Private Sub txtNumber_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumber.GotFocus
        With txtNumber
            ' Red is set by txtNumber_Validated for negatives; here "(1,234.50)" is turned back
            ' into "-1,234.50" for editing.
            If txtNumber.ForeColor = Color.Red Then
                .ForeColor = Color.Black
                If .Text.Contains("(") = True Then
                    Dim strMin As String()
                    strMin = Split(Trim(.Text), "(")
                    Dim sMin As String = strMin(1)
                    Dim strmaxName As String()
                    strmaxName = Split(Trim(sMin), ")")
                    .Text = "-" & strmaxName(0)
                End If
            End If
            ' Selecting all lets the first keystroke replace the value.
            If Len(.Text) > 0 Then
                .SelectAll()
            End If
        End With
    End Sub
    ''' <summary>
    ''' F2 is marked handled, Enter becomes a Tab so focus moves on, and the period key is left
    ''' unhandled.
    ''' </summary>
    Private Sub txtNumber_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.F2 Then '/// ปิดการเปิดปฎิทิน
            e.Handled = True
        ElseIf e.KeyCode = 13 Then
            e.Handled = True
            SendKeys.Send("{TAB}")

        ElseIf e.KeyCode = Keys.OemPeriod Then
            Dim KeyPress As New KeyPressEventArgs("."c)
            e.Handled = False
        End If


    End Sub
    Private Sub txtNumber_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumber.KeyPress
        With txtNumber
            Try
                ' With a selection, Backspace removes it here; with none, Remove of zero
                ' characters changes nothing and the default Backspace does the deletion.
                If e.KeyChar = ChrW(8) Then
                    .Text = .Text.Remove(.SelectionStart, .SelectionLength)
                End If
                ' The limit is counted on CDbl(text), not on the displayed text. "", a lone "-" and
                ' "-." are skipped since CDbl would throw on them. Backspace and typing over a
                ' selection do not lengthen the value, so they are not limited.
                If .Text <> "" And .Text <> "-" And .Text <> "-." And e.KeyChar <> ChrW(8) And .SelectionLength = 0 Then
                    Dim c As String = CDbl(.Text)
                    If c.Length >= Me.intMaxLength Then '/// จำนวนตัวเลข
                        e.Handled = True
                        Exit Sub
                    End If
                End If
                If e.KeyChar <> ChrW(8) Then
                    '=========================Number Type Decimal========================
                    If intData = DataType.Decimal Then
                        If e.KeyChar = "." Then
                            If .Text.IndexOf(".") > -1 Then 'ทศนิยมตัวเดียว
                                e.Handled = True
                                Exit Sub
                            End If
                        ElseIf Not Char.IsDigit(e.KeyChar) Then
                            If e.KeyChar = "-" Then
                                ' An accepted minus exits at once, skipping the checks below; with
                                ' negatives disallowed the minus is dropped.
                                If intAllowNegative = intNegative.Yes Then '----ลบครั้งเดียว----
                                    If Not .Text.IndexOf("-") > -1 Then
                                        If .SelectionStart > 0 Then
                                            e.Handled = True
                                        End If
                                    Else
                                        e.Handled = True
                                    End If
                                    Exit Sub
                                Else
                                    e.Handled = True
                                End If
                            End If
                        End If
                        ' Characters other than digits, "." and "-" are dropped.
                        If Not Char.IsDigit(e.KeyChar) Then
                            If e.KeyChar = "." Or e.KeyChar = "-" Then
                            Else
                                e.Handled = True
                            End If
                        End If
                        ' A point in an empty box becomes "0." with the caret at 2.
                        If e.KeyChar = "." Then
                            If .Text = "" Then '/// 1st .
                                e.Handled = True
                                .Text = "0."
                                .SelectionStart = 2
                            End If
                        End If
                        ' With DecimalPoint 3 and text "5.125", a digit typed after the point is
                        ' dropped, since 5 - 2 = 3 digits already follow it.
                        If .Text.IndexOf(".") > 0 Then
                            If .SelectionStart >= .Text.IndexOf(".") + 1 Then
                                If (.TextLength - (.Text.IndexOf(".") + 1)) >= intDecimalPoint Then
                                    e.Handled = True
                                End If
                            End If
                        End If
                        ' With a leading minus, a key typed at caret 0 with nothing selected is
                        ' dropped, so nothing goes in front of the sign.
                        If .Text.IndexOf("-") = 0 Then
                            If .SelectionStart <= .Text.IndexOf("-") And .SelectionLength = 0 Then
                                e.Handled = True
                            End If
                        End If
                        '=========================Number Type Integer========================
                    ElseIf intData = DataType.Integer Then

                        ' Integer rules: the minus follows the Decimal branch's once-only,
                        ' at-start rule; any other non-digit, "." included, is dropped.
                        If Not Char.IsDigit(e.KeyChar) Then
                            If e.KeyChar = "-" Then
                                If intAllowNegative = intNegative.Yes Then '----ลบครั้งเดียว----
                                    If Not .Text.IndexOf("-") > -1 Then
                                        If .SelectionStart > 0 Then
                                            e.Handled = True
                                        End If
                                    Else
                                        e.Handled = True
                                    End If
                                Else
                                    e.Handled = True
                                End If
                                Exit Sub
                            End If
                        End If
                        If Not Char.IsDigit(e.KeyChar) Then 'เฉพาะ ตัวเลข สำหรับ เลขลบ
                            e.Handled = True : Exit Sub
                        End If
                        If .Text.IndexOf("-") = 0 Then ': ลบค่าถ้าไม่ใส่ตัวเลข
                            If .SelectionStart <= .Text.IndexOf("-") And .SelectionLength = 0 Then
                                e.Handled = True
                            End If
                        End If
                    End If
                End If
            Catch
                ' Any exception above, such as CDbl failing on unreadable text, resets the box to
                ' 0.
                .Text = "0"
            End Try
        End With
    End Sub
    ''' <summary>
    ''' Runs on each validation of txtNumber: a minus with negatives disallowed gives 0; otherwise
    ''' the text is formatted with "N0" or "N" plus DecimalPoint, so "1234.5" with 2 decimals gives
    ''' "1,234.50".
    ''' </summary>
    Private Sub txtNumber_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumber.Validated
        With txtNumber
            Try
                If intAllowNegative = intNegative.No Then
                    If .Text.Contains("-") = True Then
                        .Text = 0
                        Exit Sub
                    End If
                End If
                If Len(.Text) > 0 Then
                    If intData = DataType.Integer Then
                        .Text = CDbl(.Text).ToString("N0")
                    Else
                        .Text = CDbl(.Text).ToString("N" & intDecimalPoint)
                        If intDecimalPoint > 5 Then
                            Dim intDecimal As Integer = intDecimalPoint
                            ' For more than five decimals, the UserControl and a copy of
                            ' DecimalPoint go to clsExtend.gf_NumBoxFormatNumber.
                            clsExtend.gf_NumBoxFormatNumber(Me, intDecimal, True)
                        End If
                    End If
                    ' A negative is shown red in parentheses: "-1,234.50" becomes "(1,234.50)",
                    ' which GotFocus reverses.
                    If .Text.IndexOf("-") = 0 Then
                        .ForeColor = Color.Red
                        Dim strMin As String()
                        strMin = Split(Trim(.Text), "-")
                        .Text = "(" & strMin(1) & ")"
                    End If

                Else
                    ' Empty text, or text that reaches the Catch, becomes 0.
                    .Text = 0
                End If
            Catch
                .Text = 0
            End Try
        End With
    End Sub
End Class
