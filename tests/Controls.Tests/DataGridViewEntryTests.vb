Imports System.Globalization
Imports System.Threading
Imports Xunit

''' <summary>
''' Exercises FMerge_DataGridViewEntry in a shown form: the number column's editing control and the
''' copy and paste choices of the grid's right-click menu.
''' </summary>
Public Class DataGridViewEntryTests

    Public Sub New()
        ' Fixes the culture so that the group separator is a comma and the decimal point a dot;
        ' the expected "1,234.57" depends on it.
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
            ' AddNumberBox is called once the column and row exist; its arguments False and 2 come
            ' back on the editing control as AllowNegative No and DecimalPoint 2.
            grid.AddNumberBox(False, 2)
            frm.Show()

            grid.CurrentCell = grid.Rows(0).Cells("Amount")
            Assert.True(grid.BeginEdit(True))
            Dim ctl = Assert.IsType(Of DrateTix.FMerge_DataGridViewEntry.FnumberboxCell.FNumberBoxEditingControl)(grid.EditingControl)
            Assert.Equal(2, ctl.DecimalPoint)
            Assert.Equal(DrateTix.FMerge_NumberBox_ext.intNegative.No, ctl.AllowNegative)

            ' Ending the edit commits the value: 1234.567 rounded to two places is 1234.57, stored
            ' in the cell as the grouped text "1,234.57".
            Assert.True(grid.EndEdit())
            Assert.Equal("1,234.57", grid.Rows(0).Cells("Amount").Value)
        End Using
    End Sub

    ''' <summary>
    ''' Copy All Row, then Paste with a cell of the new-row line selected, from the grid's menu: the
    ''' copied rows go below one blank row.
    ''' </summary>
    <Fact>
    Public Sub PasteAllWithTheNewRowLineSelectedPutsTheRowsBelowOneBlankRow()
        Using frm As New Form()
            Dim grid As New DrateTix.FMerge_DataGridViewEntry()
            grid.Dock = DockStyle.Fill
            grid.Columns.Add("Code", "Code")
            grid.Columns.Add("Description", "Description")
            grid.Rows.Add("A001", "Plant")
            grid.Rows.Add("A002", "Motor vehicle")
            frm.Controls.Add(grid)
            frm.Show()
            ' Item 5 is Copy All Row; with two rows added, Rows(2) is the new-row line, and item 6
            ' then pastes with that line selected.
            ChooseFromMenu(grid, 5)
            grid.Rows(2).Cells(0).Selected = True
            ChooseFromMenu(grid, 6)
            ' Expected order: the two originals, one blank row, the two copies, then the new-row
            ' line, whose Nothing value reads as "".
            Assert.Equal({"A001", "A002", "", "A001", "A002", ""}, grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) If(r.Cells(0).Value, "").ToString))
        End Using
    End Sub

    ''' <summary>Picks item i of the grid's right-click menu, as a click on it does.</summary>
    Private Shared Sub ChooseFromMenu(ByVal grid As DrateTix.FMerge_DataGridViewEntry, ByVal i As Integer)
        ' Select only highlights the item; Control.OnClick is protected, so it is invoked by
        ' reflection on the menu itself to make the selected item act as clicked.
        grid.GridOption.Items(i).Select()
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid.GridOption, {EventArgs.Empty})
    End Sub
End Class
