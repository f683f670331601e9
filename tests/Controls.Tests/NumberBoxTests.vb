Imports FMergeControl
Imports Xunit

Public Class NumberBoxTests

    <Fact>
    Public Sub DecimalBoxShowsTypedValueWithGroupsAndTwoPlaces()
        Using box As New FMerge_NumberBox()
            box.DataType = "decimal"
            box.DecimalPoint = 2
            box.Text = "1234.5"
            Assert.Equal("1,234.50", CType(box, TextBox).Text)
        End Using
    End Sub

End Class
