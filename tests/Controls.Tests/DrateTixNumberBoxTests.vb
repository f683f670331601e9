Imports System.Globalization
Imports System.Threading
Imports Xunit

''' <summary>
''' Exercises DrateTix.FMerge_NumberBox: the display it sets on leaving and entering, and which
''' keystrokes its key handling swallows.
''' </summary>
Public Class DrateTixNumberBoxTests

    ' Raises the box's own event handling as the form would.
    Private Class EditedNumberBox
        Inherits DrateTix.FMerge_NumberBox
        ''' <summary>
        ''' Leave raises OnEnter before OnValidated; the tests read the text only after both have
        ''' run.
        ''' </summary>
        Public Sub Leave()
            Me.OnEnter(EventArgs.Empty)
            Me.OnValidated(EventArgs.Empty)
        End Sub
        Public Sub Enter()
            Me.OnGotFocus(EventArgs.Empty)
        End Sub
        ''' <summary>
        ''' Returns Handled: True means the box swallowed the key, False means it would go through
        ''' to the text.
        ''' </summary>
        Public Function Press(ByVal key As Char) As Boolean
            Dim e As New KeyPressEventArgs(key)
            Me.OnKeyPress(e)
            Return e.Handled
        End Function
    End Class

    Public Sub New()
        ' Fixed culture so that grouping and the decimal point match the expected strings.
        Thread.CurrentThread.CurrentCulture = CultureInfo.GetCultureInfo("en-US")
    End Sub

    <Fact>
    Public Sub NegativeDecimalIsShownRedInBracketsAndUnwrappedOnFocus()
        Using box As New EditedNumberBox()
            box.DataType = DrateTix.FMerge_NumberBox.intDataType.Decimal
            box.DecimalPoint = 2
            box.Text = "-1234.5"
            ' -1234.5 with two places leaves as "(1,234.50)" in red: a negative is shown in
            ' brackets, not with a minus.
            box.Leave()
            Assert.Equal("(1,234.50)", box.Text)
            Assert.Equal(Color.Red, box.ForeColor)

            ' On focus the brackets give way to the minus sign again, grouping kept, and the
            ' colour goes back to black.
            box.Enter()
            Assert.Equal("-1,234.50", box.Text)
            Assert.Equal(Color.Black, box.ForeColor)
        End Using
    End Sub

    <Fact>
    Public Sub IntegerBoxGroupsThousandsWhenLeft()
        Using box As New EditedNumberBox()
            box.DataType = DrateTix.FMerge_NumberBox.intDataType.Integer
            box.Text = "1234567"
            box.Leave()
            Assert.Equal("1,234,567", box.Text)
        End Using
    End Sub

    <Fact>
    Public Sub MinusIsResetToZeroWhereNegativesAreNotAllowed()
        Using box As New EditedNumberBox()
            box.DataType = DrateTix.FMerge_NumberBox.intDataType.Decimal
            box.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.No
            box.Text = "-5"
            ' With negatives refused, -5 becomes "0" on leaving rather than 5.
            box.Leave()
            Assert.Equal("0", box.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ThirdDecimalIsRefusedWithTwoPlaces()
        Using box As New EditedNumberBox()
            box.DataType = DrateTix.FMerge_NumberBox.intDataType.Decimal
            box.DecimalPoint = 2
            box.Text = "12.34"
            ' Caret at the end, so "5" would be a third decimal after "12.34" and is swallowed.
            box.SelectionStart = box.Text.Length
            Assert.True(box.Press("5"c))
        End Using
    End Sub

    <Fact>
    Public Sub NoMoreDigitsOnceTheValueHoldsFifteen()
        Using box As New EditedNumberBox()
            box.DataType = DrateTix.FMerge_NumberBox.intDataType.Integer
            ' Fifteen digits already; a sixteenth is swallowed.
            box.Text = "123456789012345"
            Assert.True(box.Press("6"c))
        End Using
    End Sub

    <Fact>
    Public Sub DigitAfterMinusAndDotIsTypedNotResetToZero()
        Using box As New EditedNumberBox()
            box.DataType = DrateTix.FMerge_NumberBox.intDataType.Decimal
            box.DecimalPoint = 2
            box.AllowNegative = DrateTix.FMerge_NumberBox.intNegative.Yes
            box.Text = "-."
            ' Caret after the dot; the key is not handled, and the text stays "-." because the
            ' handler neither rewrites it to "0" nor inserts the key itself.
            box.SelectionStart = 2
            Assert.False(box.Press("5"c))
            Assert.Equal("-.", box.Text)
        End Using
    End Sub

End Class
