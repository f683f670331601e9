Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The rules of the master screens: a code or description already used is refused, a record still used
''' is not deleted, the rights of the user's group (M_New_GroupAccess) decide what may be saved or deleted, and the
''' toolbar's Up, Down and Save &amp; Close work on the list.
''' </summary>
<Collection("Masters")>
Public Class MasterRuleTests
    ''' <summary>
    ''' The collection's shared database; each test here removes the locations it added, because
    ''' later tests rely on the table being empty.
    ''' </summary>
    Private ReadOnly dbMasters As MastersDatabase

    Public Sub New(ByVal dbFixture As MastersDatabase)
        dbMasters = dbFixture
        dbMasters.LogIn()
    End Sub

    ''' <summary>
    ''' Adds one location the way a user does: the Add label, then code, description and Save &amp;
    ''' New. A refusal shows up as an error on a box, so callers read it with ErrorOn instead of a
    ''' return value.
    ''' </summary>
    Private Sub AddLocation(ByVal scr As Screen, ByVal sCode As String, ByVal sDescription As String)
        scr.AddNew()
        scr.Type("txtMainCategoryCode", sCode)
        scr.Type("txtDescription", sDescription)
        scr.Press("btnSaveNNew")
    End Sub

    <Fact>
    Public Sub Save_DuplicateCodeOrDescription_IsRefused()
        Using scr As New Screen(New FinDefTax.M_AR_Location)
            AddLocation(scr, "PG", "Penang")
            ' Codes are compared without regard to case: pg clashes with the stored PG and is
            ' refused on the code box.
            AddLocation(scr, "pg", "Penang island")
            Assert.Equal("This code already exists.", scr.ErrorOn("txtMainCategoryCode"))
            ' A new code is not enough on its own: a description already used is refused on the
            ' description box.
            AddLocation(scr, "PG2", "Penang")
            Assert.Equal("This description already exists.", scr.ErrorOn("txtDescription"))
            ' A space inside the code is refused as well; after these three refusals only PG may
            ' be stored.
            AddLocation(scr, "P G", "Prai")
            Assert.Equal("The code must not contain spaces.", scr.ErrorOn("txtMainCategoryCode"))
            Assert.Equal({"PG"}, scr.GridValues("Code"))
        End Using
        dbMasters.Database.Query("DELETE FROM M_AR_Location")
    End Sub

    <Fact>
    Public Sub Delete_LocationOfTheCompanyProfile_IsRefused()
        Using scr As New Screen(New FinDefTax.M_AR_Location)
            AddLocation(scr, "JB", "Johor Bahru")
            ' Fin_AR_Location_Code is the key the profile uses to point at a location. It is read
            ' back after the screen has saved JB.
            Dim sCode As String = CStr(dbMasters.Database.Query("SELECT Fin_AR_Location_Code FROM M_AR_Location WHERE Code = 'JB'").Rows(0)(0))
            ' A company profile row that points at JB is what makes the location count as used.
            dbMasters.Database.Query("INSERT INTO M_AR_Profile (CompanyID, Fin_AR_Location_Code, ClaimIADispose) VALUES (" & dbMasters.CompanyID & ", " & sCode & ", 0)")
            Try
                scr.Open("Code", "JB")
                scr.Press("btnDelete", "Yes")
                ' The refusal arrives as a message box, not as an error on a box, so it is
                ' searched for in all the collected messages joined together.
                Assert.Contains("This record is used and cannot be deleted.", String.Join(" ", scr.Messages.Messages))
                Assert.Equal({"JB"}, scr.GridValues("Code"))
            Finally
                ' The profile rows go first and the locations after, in the order of the reference
                ' between them.
                dbMasters.Database.Query("DELETE FROM M_AR_Profile")
                dbMasters.Database.Query("DELETE FROM M_AR_Location")
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub Save_WithoutTheGroupsRightToSave_IsRefused()
        ' Takes the save right from group 2, the group LogIn gives ADMIN, for the MultiProfile
        ' privilege; this test expects the location screen to check that privilege.
        dbMasters.Database.Query("UPDATE M_New_GroupAccess SET GA_Save = 0 WHERE Fin_UserGroupCode = 2 AND UserPrivilege_DetailCode = 'MultiProfile'")
        Try
            Using scr As New Screen(New FinDefTax.M_AR_Location)
                AddLocation(scr, "KT", "Kuantan")
                Assert.Contains("You have no right to save.", String.Join(" ", scr.Messages.Messages))
                ' The count covers every company, so the refused save must leave no row at all.
                Assert.Equal(0, dbMasters.Database.Query("SELECT * FROM M_AR_Location").Rows.Count)
            End Using
        Finally
            ' Turns the save right back on for every privilege row of group 2, not only
            ' MultiProfile.
            dbMasters.Database.Query("UPDATE M_New_GroupAccess SET GA_Save = 1 WHERE Fin_UserGroupCode = 2")
        End Try
    End Sub

    <Fact>
    Public Sub UpDown_MoveThroughTheList_AndSaveAndCloseSavesAndCloses()
        Using scr As New Screen(New FinDefTax.M_AR_Location)
            AddLocation(scr, "A1", "Alor Setar")
            AddLocation(scr, "B1", "Butterworth")
            AddLocation(scr, "C1", "Cheras")
            ' The three locations are expected in the grid as A1, B1, C1: starting on A1, two
            ' Downs reach C1 and one Up comes back to B1.
            scr.Open("Code", "A1")
            scr.Press("btnDown")
            scr.Press("btnDown")
            Assert.Equal("Cheras", scr.Field(Of Control)("txtDescription").Text)
            scr.Press("btnUp")
            Assert.Equal("Butterworth", scr.Field(Of Control)("txtDescription").Text)

            ' The edit to B1 is not saved yet; Save & Close must store it and close the screen
            ' without any message.
            scr.Type("txtDescription", "Bukit Mertajam")
            scr.Press("btnSaveNClose")
            ' A closed screen may be disposed or only hidden, so either state is accepted.
            Assert.True(scr.Form.IsDisposed OrElse Not scr.Form.Visible)
            Assert.Empty(scr.Messages.Messages)
        End Using
        ' Read after End Using, so the value checked is the one the close saved.
        Assert.Equal("Bukit Mertajam", dbMasters.Database.Query("SELECT Description FROM M_AR_Location WHERE Code = 'B1'").Rows(0)(0))
        dbMasters.Database.Query("DELETE FROM M_AR_Location")
    End Sub

    <Fact>
    Public Sub Delete_WithoutTheGroupsRightToDelete_IsRefused()
        Using scr As New Screen(New FinDefTax.M_AR_Location)
            AddLocation(scr, "SB", "Sibu")
            ' The delete right is taken away only after SB is saved, so the add itself is still
            ' allowed.
            dbMasters.Database.Query("UPDATE M_New_GroupAccess SET GA_Delete = 0 WHERE Fin_UserGroupCode = 2 AND UserPrivilege_DetailCode = 'MultiProfile'")
            Try
                scr.Open("Code", "SB")
                scr.Press("btnDelete", "Yes")
                Assert.Contains("You have no right to delete.", String.Join(" ", scr.Messages.Messages))
                Assert.Equal({"SB"}, scr.GridValues("Code"))
            Finally
                ' Turns the delete right back on for every privilege row of group 2, then empties
                ' the table.
                dbMasters.Database.Query("UPDATE M_New_GroupAccess SET GA_Delete = 1 WHERE Fin_UserGroupCode = 2")
                dbMasters.Database.Query("DELETE FROM M_AR_Location")
            End Try
        End Using
    End Sub
End Class
