Imports Xunit

Public Class TextBoxTests

    Private Class FocusedTextBox
        Inherits DrateTix.FMerge_TextBox
        Public Sub Enter()
            Me.OnGotFocus(EventArgs.Empty)
        End Sub
    End Class

    <Fact>
    Public Sub FocusSelectsTheWholeTextSoTypingReplacesIt()
        Using box As New FocusedTextBox()
            box.Text = "A001"
            box.SelectionStart = 2
            ' Focus selects the whole text: the caret at 2 becomes a selection from 0 over all
            ' four characters of "A001".
            box.Enter()
            Assert.Equal(0, box.SelectionStart)
            Assert.Equal(4, box.SelectionLength)
        End Using
    End Sub

End Class
