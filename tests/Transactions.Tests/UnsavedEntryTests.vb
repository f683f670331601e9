Imports Xunit

''' <summary>The asset transaction screens keep an unsaved entry until the user lets it go, and move through the summary in its order.</summary>
<Collection("Asset register")>
Public Class UnsavedEntryTests
    Private ReadOnly db As AssetDatabase

    Public Sub New(ByVal fixture As AssetDatabaseFixture)
        db = fixture.Database
    End Sub

    ''' <summary>
    ''' A disposal proceed typed in, Close answered with Cancel: the screen stays open with the entry, and the next
    ''' Close asks again whether to save it.
    ''' </summary>
    <Fact>
    Public Sub CancelledClose_TheNextCloseAsksAgain()
        Dim intCA As Integer
        Dim intItem As Integer = db.AddItem("UNS1", "FINTYPE2", 20, 1, intCA)
        Using scr As Screen = OpenDisposal("3", intItem, intCA)
            scr.Type("txtDisposalProceedQualifying", "20000")
            scr.Answer("tlbBsForm_ToolBarbtnClose_Click", "Cancel")
            Assert.False(scr.Form.IsDisposed)
            Assert.Equal(20000D, scr.Amount("txtDisposalProceedQualifying"))
            scr.Messages.Clear()
            scr.Press("tlbBsForm_ToolBarbtnClose_Click")
            Assert.Contains(scr.Messages, Function(sMessage) sMessage.Contains("Save the changes?"))
        End Using
    End Sub

    ''' <summary>
    ''' Capital allowance entries of three items in a period; the second opened from the summary by a double-click,
    ''' then Down: the screen shows the third, the row below the one opened.
    ''' </summary>
    <Fact>
    Public Sub OpenedRow_DownShowsTheRowBelowIt()
        Dim intCA(2) As Integer
        For i As Integer = 0 To 2
            Dim intItem As Integer = db.AddItem("NAV" & (i + 1), "FINTYPE2", 20, 1, intCA(i))
            Using scr As Screen = OpenCAEntry("5", intItem, intCA(i))
                scr.Type("txtCAExpenditureAddition", "1000")
                scr.Press("tlbBsForm_ToolBarbtnSaveNNew_Click")
            End Using
        Next
        Using scr As New Screen(New FinDefTax.Trx_AR_CAEntry)
            Dim intRow As Integer = Array.IndexOf(scr.SummaryValues("Code"), "CA-NAV2")
            Dim dgvData As Windows.Forms.DataGridView = CType(scr.Control("dgvSummary"), DrateTix.FMerge_DataGridView_Ext).dgvData
            scr.Run(Sub() dgvData.CurrentCell = dgvData.Rows(intRow).Cells("Code"))
            scr.Press("dgvSummary_DoubleClick")
            Assert.Equal(CStr(intCA(1)), scr.Key("cboCAItem", "Fin_AR_CAItem_Code"))
            scr.Press("tlbBsForm_ToolBarbtnDown_Click")
            Assert.Equal(CStr(intCA(2)), scr.Key("cboCAItem", "Fin_AR_CAItem_Code"))
        End Using
    End Sub
End Class
