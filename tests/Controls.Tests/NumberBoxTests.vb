Imports FMergeControl
Imports Xunit

''' <summary>
''' Exercises FMergeControl's number box, which takes DataType as a string.
''' </summary>
Public Class NumberBoxTests

    ' Raises the box's own key handling as a keystroke would.
    Private Class TypingNumberBox
        Inherits FMerge_NumberBox
        Public Sub Press(ByVal key As Char)
            Me.OnKeyPress(New KeyPressEventArgs(key))
        End Sub
    End Class

    <Fact>
    Public Sub DecimalBoxShowsTypedValueWithGroupsAndTwoPlaces()
        Using box As New FMerge_NumberBox()
            box.DataType = "decimal"
            box.DecimalPoint = 2
            box.Text = "1234.5"
            ' Read through TextBox to get the shown text, with groups and two places; the box's
            ' own Text reads back without groups, as the integer test shows.
            Assert.Equal("1,234.50", CType(box, TextBox).Text)
        End Using
    End Sub

    <Fact>
    Public Sub IntegerBoxRoundsAwayTheFractionAndReadsBackWithoutGroups()
        Using box As New FMerge_NumberBox()
            box.DataType = "integer"
            ' An integer box rounds 1234567.6 up to 1234568.
            box.Text = "1234567.6"
            Assert.Equal("1234568", box.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ValueLongerThanTwelveDigitsIsResetToZeroOnTheNextKey()
        Using box As New TypingNumberBox()
            box.DataType = "integer"
            ' Thirteen digits, one more than twelve; the next keystroke resets the value to "0".
            box.Text = "1234567890123"
            box.Press("5"c)
            Assert.Equal("0", box.Text)
        End Using
    End Sub

    <Fact>
    Public Sub TextThatIsNoNumberIsStoredAsZero()
        Using box As New FMerge_NumberBox()
            box.DataType = "decimal"
            ' Text that does not parse as a number is kept as "0".
            box.Text = "abc"
            Assert.Equal("0", CType(box, TextBox).Text)
        End Using
    End Sub

End Class
