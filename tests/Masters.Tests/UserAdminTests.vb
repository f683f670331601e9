Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' User groups: a group added, renamed and deleted on M_UserGroup.
''' </summary>
<Collection("Masters")>
Public Class UserAdminTests
    Private ReadOnly dbMasters As MastersDatabase

    Public Sub New(ByVal dbFixture As MastersDatabase)
        dbMasters = dbFixture
        dbMasters.LogIn()
    End Sub

    <Fact>
    Public Sub UserGroup_AddedRenamedDeleted()
        ' Groups 1 to 5 are the built-in ones the screen keeps unchanged; the base database seeds 1 and 2 only.
        For iGroup As Integer = CInt(dbMasters.Database.Query("SELECT MAX(Fin_UserGroupCode) FROM M_New_UserGroup").Rows(0)(0)) + 1 To 5
            dbMasters.Database.Query("INSERT INTO M_New_UserGroup (GroupName, Description) VALUES ('Built-in " & iGroup & "', 'Built-in " & iGroup & "')")
        Next
        Using scr As New Screen(New FinDefTax.M_UserGroup)
            scr.AddNew()
            scr.Type("txtGroupName", "Auditors")
            scr.Type("txtDescription", "External auditors")
            scr.Press("btnSaveNNew")
            Assert.Empty(scr.Messages.Messages)
            Assert.Contains("Auditors", scr.GridValues("GroupName"))

            scr.Open("GroupName", "Auditors")
            scr.Type("txtDescription", "Audit team")
            scr.Press("btnSaveNNew")
            Assert.Equal("Audit team", dbMasters.Database.Query("SELECT Description FROM M_New_UserGroup WHERE GroupName = 'Auditors'").Rows(0)(0))

            scr.Open("GroupName", "Auditors")
            scr.Press("btnDelete", "Yes")
            Assert.DoesNotContain("Auditors", scr.GridValues("GroupName"))
            Assert.Equal(0, dbMasters.Database.Query("SELECT * FROM M_New_UserGroup WHERE GroupName = 'Auditors'").Rows.Count)
        End Using
    End Sub
End Class
