Imports Xunit

''' <summary>Unsaved entries on the asset transaction screens stay unsaved, and asked about, until the user lets them go.</summary>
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
End Class
