' A TextBox for numeric entry that filters keystrokes as the user types and reformats the value
' when validation runs. KeyPress accepts or rejects each character by the DataType, AllowNegative
' and DecimalPoint settings and a digit limit from globalModule.MaxLenNumberBox. The Validated
' handler turns the text into a grouped number and shows negatives in red parentheses, and
' GotFocus undoes that display so the user edits a plain minus-signed number. The red ForeColor is
' the state that Validated and GotFocus share. OnEnter and OnValidated make formatting run only
' after the box has actually been entered.
Imports System.ComponentModel

Public Class FMerge_NumberBox
    Inherits TextBox
    ''' <summary>
    ''' Number of digits kept after the point for the Decimal type; KeyPress caps typed decimals at
    ''' it and Validated formats with "N" plus this count.
    ''' </summary>
    Dim intDecimalPoint As Integer
    ''' <summary>
    ''' Holds the DataType enum as an Integer; the default 0 means Integer.
    ''' </summary>
    Dim intData As Integer
    ''' <summary>
    ''' Holds AllowNegative as an Integer; the default 0 equals intNegative.Yes, so negatives are
    ''' allowed unless set otherwise.
    ''' </summary>
    Dim intAllowNegative As Integer

#Region " ENUMS "
    Enum intDataType
        [Integer] = 0
        [Decimal] = 1
    End Enum
    Enum intNegative
        Yes = 0
        No = 1
    End Enum
#End Region
    ''' <summary>
    ''' An empty box is given 0 when its handle is created, so it starts with a number rather than
    ''' an empty string.
    ''' </summary>
    Private Sub DralaNor_NumberBox_HandleCreated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.HandleCreated
        If Me.Text = "" Then Me.Text = 0
        Me.TextAlign = HorizontalAlignment.Right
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
    Private Sub DralaNor_NumberBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus
        ' In this class red is set only by the Validated handler for a negative shown as "(x)";
        ' this turns it back into "-x" for editing: "(1,234.50)" split at "(" leaves "1,234.50)",
        ' split at ")" leaves "1,234.50", giving "-1,234.50".
        If Me.ForeColor = Color.Red Then
            Me.ForeColor = Color.Black
            If Me.Text.Contains("(") = True Then
                Dim strMin As String()
                strMin = Split(Trim(Me.Text), "(")
                Try
                    Dim sMin As String = strMin(1)
                    Dim strmaxName As String()
                    strmaxName = Split(Trim(sMin), ")")
                    Me.Text = "-" & strmaxName(0)
                Catch ex As Exception
                    ' Any failure in the split leaves a plain 0.
                    Me.Text = 0
                End Try
            End If
        End If
        ' Selecting everything lets the first keystroke replace the whole value.
        If Len(Me.Text) > 0 Then
            Me.SelectAll()
        End If
    End Sub
    Private Sub DralaNor_NumberBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Enter (key code 13) becomes a Tab, so focus moves on to the next control in tab order.
        If e.KeyCode = 13 Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub DralaNor_NumberBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        With Me
            Try
                ' With a selection, Backspace removes the selected text here; with none, Remove of
                ' zero characters changes nothing and the default Backspace deletes the character
                ' before the caret.
                If e.KeyChar = ChrW(8) Then
                    .Text = .Text.Remove(.SelectionStart, .SelectionLength)
                End If
                ' The limit is counted on CDbl of the text, not on what is shown: "1,234.50"
                ' becomes 1234.5, whose string "1234.5" has length 6.
                If .Text <> "" And .Text <> "-" And .Text <> "-." And e.KeyChar <> ChrW(8) And .SelectionLength = 0 Then
                    Dim c As String = CDbl(.Text)
                    If c.Length >= globalModule.MaxLenNumberBox Then '/// จำนวนตัวเลข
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
                                ' With negatives allowed, a "-" is kept only when there is none
                                ' yet and the caret is at 0, and Exit Sub then skips the checks
                                ' below; with negatives disallowed the key is dropped and the
                                ' later checks still run.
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
                        ' Anything that is not a digit, "." or "-" is dropped; "." and "-" were
                        ' already judged above.
                        If Not Char.IsDigit(e.KeyChar) Then
                            If e.KeyChar = "." Or e.KeyChar = "-" Then
                            Else
                                e.Handled = True
                            End If
                        End If
                        ' A point typed into an empty box becomes "0." with the caret after it, so
                        ' the value never starts with a bare point.
                        If e.KeyChar = "." Then
                            If .Text = "" Then '/// 1st .
                                e.Handled = True
                                .Text = "0."
                                .SelectionStart = 2
                            End If
                        End If
                        ' Decimals are capped only when the caret is past the point: with
                        ' DecimalPoint 2, "12.34" already has 5 - 3 = 2 digits after it, so a
                        ' digit typed there is dropped, while digits before the point are still
                        ' taken.
                        If .Text.IndexOf(".") > 0 Then
                            If .SelectionStart >= .Text.IndexOf(".") + 1 Then
                                If (.TextLength - (.Text.IndexOf(".") + 1)) >= intDecimalPoint Then
                                    e.Handled = True
                                End If
                            End If
                        End If
                        ' Nothing may be typed in front of a leading minus: with the caret at 0
                        ' and no selection the key is dropped.
                        If .Text.IndexOf("-") = 0 Then
                            If .SelectionStart <= .Text.IndexOf("-") And .SelectionLength = 0 Then
                                e.Handled = True
                            End If
                        End If
                        '=========================Number Type Integer========================
                    ElseIf intData = DataType.Integer Then
                        ' Integer rules: "-" follows the same once-only, at-start rule as the
                        ' Decimal branch, and every other non-digit, "." included, is dropped.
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
                            If .SelectionStart <= .Text.IndexOf("-") Then
                                If Not Char.IsDigit(e.KeyChar) Then
                                    e.Handled = True
                                End If
                            End If
                        End If
                    End If
                End If
            Catch
                ' Any exception in the checks above, such as CDbl failing on text it cannot read,
                ' resets the box to 0.
                .Text = "0"
            End Try
        End With
    End Sub
    ' Windows validates a box when focus leaves it or the form closes while it has it; Mono's
    ' Form.Close validates every child, so a box never entered would be reformatted then.
    Dim blnEntered As Boolean

    ''' <summary>
    ''' Marks that focus really entered the box; OnValidated checks this before letting Validated be
    ''' raised.
    ''' </summary>
    Protected Overrides Sub OnEnter(ByVal e As EventArgs)
        blnEntered = True
        MyBase.OnEnter(e)
    End Sub

    ''' <summary>
    ''' Validated, and so the formatting handler, is raised only after an Enter; clearing the flag
    ''' means each visit formats once.
    ''' </summary>
    Protected Overrides Sub OnValidated(ByVal e As EventArgs)
        If blnEntered Then MyBase.OnValidated(e)
        blnEntered = False
    End Sub

    Private Sub DralaNor_NumberBox_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Validated
        With Me
            Try
                ' When negatives are not allowed, any text with a minus is reset to 0 and not
                ' formatted further.
                If intAllowNegative = intNegative.No Then
                    If .Text.Contains("-") = True Then
                        .Text = 0
                        Exit Sub
                    End If
                End If
                If Len(.Text) > 0 Then
                    ' Integer uses "N0", which groups and rounds: "1234.6" becomes "1,235".
                    ' Decimal uses "N" plus DecimalPoint: with 2, "1234.5" becomes "1,234.50". The
                    ' group and point characters come from the current culture.
                    If intData = DataType.Integer Then
                        .Text = CDbl(.Text).ToString("N0")
                    Else
                        .Text = CDbl(.Text).ToString("N" & intDecimalPoint)
                        ' For more than five decimals, the box and a copy of DecimalPoint are
                        ' passed on to clsExtend.gf_NumBoxFormatNumber after the "N" formatting.
                        If intDecimalPoint > 5 Then
                            Dim intDecimal As Integer = intDecimalPoint
                            clsExtend.gf_NumBoxFormatNumber(Me, intDecimal, True)
                        End If
                    End If
                    ' A negative result is shown red in parentheses: "-1,234.50" splits at "-"
                    ' into "" and "1,234.50", giving "(1,234.50)"; GotFocus reverses this.
                    If .Text.IndexOf("-") = 0 Then
                        .ForeColor = Color.Red
                        Dim strMin As String()
                        strMin = Split(Trim(.Text), "-")
                        .Text = "(" & strMin(1) & ")"
                    End If

                Else
                    ' Empty text becomes 0, unformatted; unreadable text reaches the Catch and
                    ' also becomes 0.
                    .Text = 0
                End If
            Catch
                .Text = 0
            End Try
        End With
    End Sub
End Class
