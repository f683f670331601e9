Imports System.Globalization
Imports System.Threading
Imports Xunit

Public Class DataGridViewEntryTests

    Public Sub New()
        Thread.CurrentThread.CurrentCulture = CultureInfo.GetCultureInfo("en-US")
    End Sub

    <Fact>
    Public Sub NumberColumnEditsWithTheAddNumberBoxSettingsAndCommitsTheRoundedValue()
        Using frm As New Form()
            Dim grid As New DrateTix.FMerge_DataGridViewEntry()
            grid.Dock = DockStyle.Fill
            grid.Columns.Add(New DrateTix.FMerge_DataGridViewEntry.FMerge_NumberBox() With {.Name = "Amount"})
            grid.Rows.Add("1234.567")
            frm.Controls.Add(grid)
            grid.AddNumberBox(False, 2)
            frm.Show()

            grid.CurrentCell = grid.Rows(0).Cells("Amount")
            Assert.True(grid.BeginEdit(True))
            Dim ctl = Assert.IsType(Of DrateTix.FMerge_DataGridViewEntry.FnumberboxCell.FNumberBoxEditingControl)(grid.EditingControl)
            Assert.Equal(2, ctl.DecimalPoint)
            Assert.Equal(DrateTix.FMerge_NumberBox_ext.intNegative.No, ctl.AllowNegative)

            Assert.True(grid.EndEdit())
            Assert.Equal("1,234.57", grid.Rows(0).Cells("Amount").Value)
        End Using
    End Sub

End Class
