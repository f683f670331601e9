' Turns a text box into a numeric entry field whose behaviour depends on the DataType string
' ("integer", "decimal" or "numeric"). Keystrokes are filtered in KeyPress in three passes: a
' general numeric check, a DataType-specific check that can only add rejections, and a length
' check that can reset the text to "0". The overridden Text property formats every value written
' with MimetiaIntegerFormat or MimetiaDecimalFormat and parses it back through CDbl when read.
' HandleCreated and Validated both reformat by assigning to Text. Focus changes swap the back
' colour, and Enter is turned into Tab.
Imports System.ComponentModel

Public Class FMerge_NumberBox
    Private strDataType As String
    Private strGotFocusColor As String
    Private strLostFocusColor As String
    ''' <summary>
    ''' Scratch value used only by the Text getter.
    ''' </summary>
    Private textValue As String
    Private intLength As Short
    ''' <summary>
    ''' Maximum number of digits allowed after the point in "decimal" mode; at its default of 0, any
    ''' digit typed after an existing point is refused.
    ''' </summary>
    Private intDecimalPoint As Short

    Private Sub FMerge_NumberBox_HandleCreated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.HandleCreated
        ' An empty box is first set to 0 through the overridden setter, so CDbl below does not
        ' receive an empty string.
        If Me.Text = "" Then
            Me.Text = 0
        End If

        ' Compared case-sensitively here and in Text and Validated, unlike KeyPress, which lowers
        ' the case; anything but exactly "integer" gets the decimal format.
        If Me.DataType = "integer" Then
            Me.Text = Format(CDbl(Me.Text), MimetiaIntegerFormat)
        Else
            Me.Text = Format(CDbl(Me.Text), MimetiaDecimalFormat)
        End If
        Me.TextAlign = HorizontalAlignment.Right
    End Sub

    <DefaultValueAttribute("string")> _
    Public Property DataType() As String
        Get
            Return strDataType
        End Get
        Set(ByVal Value As String)
            strDataType = Value
        End Set
    End Property
    Public Property DecimalPoint() As Short
        Get
            Return intDecimalPoint
        End Get
        Set(ByVal Value As Short)
            intDecimalPoint = Value
        End Set
    End Property
    Public Overrides Property Text() As String
        Get
            Try
                ' Reads strip formatting by round-tripping through CDbl: in integer mode, under a
                ' culture with comma grouping, a base text of "1,234" reads as "1234". In other
                ' modes, text containing a point is returned as typed, so its trailing zeros
                ' survive. A lone "-" reads as "0", empty stays empty, and text CDbl rejects is
                ' returned unchanged.
                If Not MyBase.Text = "" And Not MyBase.Text = "-" Then
                    If Me.DataType = "integer" Then
                        textValue = CDbl(MyBase.Text)
                    ElseIf InStr(MyBase.Text, ".", CompareMethod.Text) > 0 Then
                        textValue = MyBase.Text
                    Else
                        textValue = CDbl(MyBase.Text)
                    End If
                    ' Assigning to the property name inside Get sets the return value; it does not
                    ' call the setter.
                    Text = textValue
                ElseIf MyBase.Text = "-" Then
                    textValue = 0
                    Text = textValue
                Else
                    Text = MyBase.Text
                End If
            Catch ex As Exception
                Text = MyBase.Text
            End Try
        End Get
        Set(ByVal Value As String)
            Try
                ' Any non-empty value is parsed with CDbl and formatted. A lone "-" or other text
                ' CDbl rejects throws and is caught, so the box shows "0", and an empty value also
                ' becomes "0"; this setter never leaves the base text empty.
                If Not Value = "" Then
                    If Me.DataType = "integer" Then
                        Value = Format(CDbl(Value), MimetiaIntegerFormat)
                    Else
                        Value = Format(CDbl(Value), MimetiaDecimalFormat)
                    End If
                    MyBase.Text = Value
                ElseIf Value = "-" Then
                    MyBase.Text = "0"
                Else
                    MyBase.Text = "0"
                End If
            Catch ex As Exception
                MyBase.Text = "0"
            End Try
        End Set
    End Property
    Private Sub Fmerge_Numberbox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus
        ' Selecting everything on entry lets the first keystroke replace the current value.
        If Len(sender.Text) > 0 Then
            Dim txtGotFocus As TextBox = sender
            txtGotFocus.SelectAll()
        End If

        Me.BackColor = MimetiaFocusColour
    End Sub

    Private Sub Fmerge_Numberbox_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LostFocus
        Me.BackColor = MimetiaAwayColour
    End Sub

    Private Sub Fmerge_Numberbox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Dim FmergeTextbox As System.Windows.Forms.TextBox = sender
        Dim KeyChar As Char
        Dim integerValue As String
        KeyChar = e.KeyChar
        ' First pass: a digit is refused if the text with the digit appended would not be numeric;
        ' the check appends at the end whatever the caret position.
        If IsNumeric(e.KeyChar) And e.KeyChar <> "-" Then 'Numbers
            e.Handled = Not IsNumeric(CType(FmergeTextbox.Text & e.KeyChar, String))
        ElseIf e.KeyChar = "." Then 'Decimals
            ' A second point is refused, as is a point that would make the text non-numeric.
            If InStr(FmergeTextbox.Text, CType(e.KeyChar, String), CompareMethod.Text) > 0 Then
                e.Handled = True
            End If
            If Not FmergeTextbox.Text = "." And Not IsNumeric(CType(FmergeTextbox.Text & e.KeyChar, String)) Then
                e.Handled = True
            End If
        ElseIf e.KeyChar = "-" Then
            ' A minus sign is allowed only with the caret at position 0 and when the text does not
            ' already start with one.
            If FmergeTextbox.SelectionStart <> 0 Or Microsoft.VisualBasic.Left(FmergeTextbox.Text, 1) = "-" Then e.Handled = True
        Else
            If Not Char.IsControl(e.KeyChar) Then
                e.Handled = True
            End If
        End If

        ' Second pass, skipped for Backspace and when DataType is unset; it only sets Handled to
        ' True, so it can narrow the first pass but never undo it.
        If Not e.KeyChar = Chr(Keys.Back) Then
            If strDataType IsNot Nothing Then
                If strDataType.ToLower = "decimal" Then
                    If e.KeyChar = "." AndAlso Me.Text.IndexOf(".") > 0 Then
                        e.Handled = True
                        Exit Sub
                    End If
                    ' In decimal mode only digits and the point get through; a minus sign and
                    ' control keys other than Backspace are refused here.
                    If Char.IsDigit(e.KeyChar) OrElse e.KeyChar = "." Then
                        ' A point typed into an empty box is swallowed and replaced by "0."
                        ' through the formatting setter, with the caret placed after those two
                        ' characters.
                        If e.KeyChar = "." AndAlso Me.Text = "" Then
                            e.Handled = True
                            Me.Text = "0."
                            Me.SelectionStart = 2
                        End If
                        ' Refuses digits typed after the point once the fraction holds
                        ' DecimalPoint digits. For example, "12.34" with DecimalPoint 2 and the
                        ' caret at 5 gives point index 2 and 5 - 3 = 2 >= 2, so the key is
                        ' dropped. Digits before the point are not limited.
                        If Me.Text.IndexOf(".") > 0 AndAlso Me.SelectionStart >= Me.Text.IndexOf(".") + 1 AndAlso Me.TextLength - (Me.Text.IndexOf(".") + 1) >= intDecimalPoint Then
                            e.Handled = True
                        End If
                    Else
                        e.Handled = True
                    End If
                ElseIf strDataType.ToLower = "numeric" Then
                    'Leave numeric control with no restrictions
                ElseIf strDataType.ToLower = "integer" Then
                    If Not Char.IsDigit(e.KeyChar) Then
                        If e.KeyChar = "-" Then 'Want to allow the neg sign only as the first char
                            If FmergeTextbox.SelectionStart <> 0 Or Microsoft.VisualBasic.Left(FmergeTextbox.Text, 1) = "-" Then e.Handled = True
                        Else
                            e.Handled = True
                        End If
                    End If
                End If
            End If
        End If
        ' Third pass, for accepted non-Backspace keys; it looks at the text before the new
        ' character is inserted, and empty text or text starting with a comma is reset to "0".
        If Not Asc(e.KeyChar) = 8 Then
            If e.Handled = False Then
                If Not FmergeTextbox.Text = "" Then
                    Dim integerValueString As String = Trim(FmergeTextbox.Text)
                    Dim integerValueChar As Char = integerValueString.Chars(0)
                    If Not integerValueChar = "," Then 'The current value is not starting with a comma
                        integerValue = CDbl(FmergeTextbox.Text)
                        ' A CDbl result whose string form is longer than 12 characters resets the
                        ' value; for example, the 13 digits "1234567890123" give length 13.
                        If integerValue.Length > 12 Then
                            'There is overflow
                            Text = "0"
                        End If
                    Else 'The current value IS starting with a comma
                        Text = "0"
                    End If
                Else 'Textbox has no data
                    Text = "0"
                End If
            End If
        End If
    End Sub

    Private Sub Fmerge_Numberbox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Enter (key code 13) is swallowed and replaced by a Tab keystroke, so focus moves to the
        ' next control in tab order.
        If e.KeyCode = 13 Then
            e.Handled = True
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub FMerge_NumberBox_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Validated
        Try
            If Len(sender.Text) > 0 Then
                Dim FmergeTextbox As TextBox = sender
                FmergeTextbox.SelectAll()
                If FmergeTextbox.Text = "-" Then
                    FmergeTextbox.Text = "0"
                End If
                If Me.DataType = "integer" Then
                    ' Format yields a string that is converted to Double; both following
                    ' assignments go through the overridden setter, so the box ends up showing
                    ' intTemp in the integer format.
                    Dim intTemp As Double = Format(CDbl(Me.Text), MimetiaIntegerFormat)
                    Me.Text = 0
                    Me.Text = intTemp
                Else
                    Me.Text = Format(CDbl(Me.Text), MimetiaDecimalFormat)
                End If
            Else
                Me.Text = "0"
            End If
        Catch ex As Exception
            Me.Text = "0"
        End Try
    End Sub
End Class
