Imports System.Reflection
Imports Xunit

''' <summary>
''' The Close button and the Up and Down buttons of a tax-input screen, used as a user uses them.
''' </summary>
Public Class CloseAndNavigateTests
    Implements IClassFixture(Of TaxDatabaseFixture)

    Private ReadOnly db As TaxDatabase

    Public Sub New(ByVal fx As TaxDatabaseFixture)
        db = fx.Database
    End Sub

    <Fact>
    Public Sub PLBeforeTax_CloseCancelledKeepsTheEditsPending()
        Using scr As New Screen(New FinDefTax.Trx_AR_PLBeforeTax)
            Choose(scr, "1", "1", Nothing, True)
            Fill(scr, "txtPL", "5000")
            ' The "Save the changes?" question is answered Cancel: the screen stays open with the edit.
            scr.Press("tlbBsForm_ToolBarbtnClose_Click")
            Assert.Contains(scr.Messages, Function(m) m.Contains("Save the changes?"))
            Assert.False(scr.Form.IsDisposed)
            Assert.Equal(5000D, scr.Amount("txtPL"))
            ' Still unsaved, so a later close asks again instead of dropping it.
            Dim fiDirty As FieldInfo = scr.Form.GetType.GetField("mblnDirty", BindingFlags.Instance Or BindingFlags.NonPublic)
            Assert.Equal(FinDefTax.clsData.Modified.Dirty, CType(fiDirty.GetValue(scr.Form), FinDefTax.clsData.Modified))
        End Using
    End Sub

    <Fact>
    Public Sub PLBeforeTax_DownAfterOpeningARowShowsTheNextRow()
        Using scr As New Screen(New FinDefTax.Trx_AR_PLBeforeTax)
            For Each sPeriod As String In {"1", "2", "3"}
                Choose(scr, sPeriod, "1", Nothing, True)
                Fill(scr, "txtPL", sPeriod & "000")
                SaveNew(scr)
            Next
            Assert.True(scr.Messages.Count = 0, String.Join(" | ", scr.Messages))
            Assert.Equal(3, scr.SummaryRows)

            Dim dgvData As Windows.Forms.DataGridView = CType(scr.Control("dgvSummary"), DrateTix.FMerge_DataGridView_Ext).dgvData
            Dim decShown As New List(Of Decimal)
            For Each rowSummary As Windows.Forms.DataGridViewRow In dgvData.Rows
                dgvData.CurrentCell = rowSummary.Cells.Cast(Of Windows.Forms.DataGridViewCell).First(Function(c) c.Visible)
                scr.Press("dgvSummary_DoubleClick")
                decShown.Add(scr.Amount("txtPL"))
            Next
            Assert.Equal({1000D, 2000D, 3000D}, decShown.OrderBy(Function(d) d))

            ' The second row opened, then Down: the third row's record is shown.
            dgvData.CurrentCell = dgvData.Rows(1).Cells.Cast(Of Windows.Forms.DataGridViewCell).First(Function(c) c.Visible)
            scr.Press("dgvSummary_DoubleClick")
            scr.Press("tlbBsForm_ToolBarbtnDown_Click")
            Assert.Equal(decShown(2), scr.Amount("txtPL"))
        End Using
    End Sub
End Class
