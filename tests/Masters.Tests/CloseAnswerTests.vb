Imports Xunit

''' <summary>
''' Close on a master screen with unsaved edits: the question "Save the changes?" answered Cancel keeps the
''' screen and its edits, so a later close asks again.
''' </summary>
<Collection("Masters")>
Public Class CloseAnswerTests
    Private ReadOnly dbMasters As MastersDatabase

    Public Sub New(ByVal dbFixture As MastersDatabase)
        dbMasters = dbFixture
        dbMasters.LogIn()
    End Sub

    <Fact>
    Public Sub AssetType_CloseAnsweredCancel_KeepsTheEdits_AndTheNextCloseSavesThem()
        Try
            Using scr As New Screen(New FinDefTax.M_AR_AssetType)
                scr.AddNew()
                scr.Type("txtMainCategoryCode", "FA")
                scr.Type("txtDescription", "Fixed assets")

                scr.Press("btnClose", "Cancel")
                Assert.True(scr.Form.Visible)
                Assert.Equal("Fixed assets", scr.Field(Of Windows.Forms.Control)("txtDescription").Text)

                scr.Press("btnClose", "Yes")
            End Using
            Assert.Equal(1, dbMasters.Database.Query("SELECT Description FROM M_AR_AssetsType WHERE CompanyID = " & dbMasters.CompanyID & " AND Code = 'FA'").Rows.Count)
        Finally
            dbMasters.Database.Query("DELETE FROM M_AR_AssetsType")
        End Try
    End Sub
End Class
