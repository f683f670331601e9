Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Users, groups and rights: a group added, renamed and deleted on M_UserGroup; a user added on M_User in
''' a group, who is given the company through M_UserGroup_Access (a user ID already used is refused) and
''' renamed, and then logs in; a user is given a group of the company on M_UserUtility; the rights a group is given on M_GroupAccess
''' decide what its users may do on the master screens.
''' </summary>
<Collection("Masters")>
Public Class UserAdminTests
    ''' <summary>
    ''' The collection's shared database. Several tests here switch clsData.UserGroupId or the
    ''' session globals and set them back only in Finally.
    ''' </summary>
    Private ReadOnly dbMasters As MastersDatabase

    ''' <summary>
    ''' Each test starts as ADMIN in the test company, whatever group or login the previous test
    ''' left behind.
    ''' </summary>
    Public Sub New(ByVal dbFixture As MastersDatabase)
        dbMasters = dbFixture
        dbMasters.LogIn()
    End Sub

    <Fact>
    Public Sub UserGroup_AddedRenamedDeleted()
        ' Groups 1 to 5 are built in (kept unchanged by the screen); a new one is numbered after them.
        Using scr As New Screen(New FinDefTax.M_UserGroup)
            ' Group names are typed on the details tab like codes on the code screens; the grid
            ' lists them under GroupName.
            scr.AddNew()
            scr.Type("txtGroupName", "Auditors")
            scr.Type("txtDescription", "External auditors")
            scr.Press("btnSaveNNew")
            Assert.Empty(scr.Messages.Messages)
            Assert.Contains("Auditors", scr.GridValues("GroupName"))

            scr.Open("GroupName", "Auditors")
            scr.Type("txtDescription", "Audit team")
            scr.Press("btnSaveNNew")
            ' The group screen saves to M_New_UserGroup, so the renamed description is read from
            ' there.
            Assert.Equal("Audit team", dbMasters.Database.Query("SELECT Description FROM M_New_UserGroup WHERE GroupName = 'Auditors'").Rows(0)(0))

            scr.Open("GroupName", "Auditors")
            ' The delete question is answered Yes; the group must leave both the grid and
            ' M_New_UserGroup.
            scr.Press("btnDelete", "Yes")
            Assert.DoesNotContain("Auditors", scr.GridValues("GroupName"))
            Assert.Equal(0, dbMasters.Database.Query("SELECT * FROM M_New_UserGroup WHERE GroupName = 'Auditors'").Rows.Count)
        End Using
    End Sub

    ''' <summary>The session of a user deleted since is listed with its own login id, so Kick Out removes it.</summary>
    <Fact>
    Public Sub UserLoginTool_SessionOfADeletedUser_IsKickedOut()
        ' Adds a session from another computer under login id 9999, for which this test adds no
        ' user.
        dbMasters.Database.Query("INSERT INTO M_SystemNetwork (LogInKey, LoginId, CompanyID) VALUES ('OTHER-PC', 9999, " & dbMasters.CompanyID & ")")
        Try
            Using scr As New Screen(New FinDefTax.M_UserLoginTool)
                ' The tool must list the session even though no user matches it, and show the
                ' login id stored in the session row.
                Dim rowSession As DataGridViewRow = scr.Field(Of DataGridView)("dgvUserLoginTool").Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("LogInKey").Value) = "OTHER-PC")
                Assert.Equal("9999", CStr(rowSession.Cells("LoginId").Value))
                ' The tool's own instance is taken from the form's private field
                ' pclsUserLoginTool, so the delete runs on the object the form works with.
                Dim clsTool As FinDefTax.clsUserLoginTool = CType(scr.Form.GetType.GetField("pclsUserLoginTool", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(scr.Form), FinDefTax.clsUserLoginTool)
                ' The delete gets the login id, company and key exactly as the grid row shows
                ' them; Messages.Run collects any message box it raises.
                scr.Messages.Run(Sub() clsTool.gf_DeleteRecord(CStr(rowSession.Cells("LoginId").Value), CStr(rowSession.Cells("CompanyID").Value), CStr(rowSession.Cells("LogInKey").Value)))
            End Using
            Assert.Equal(0, dbMasters.Database.Query("SELECT * FROM M_SystemNetwork WHERE LogInKey = 'OTHER-PC'").Rows.Count)
        Finally
            ' Runs again in Finally so a failed assertion still leaves no OTHER-PC session behind.
            dbMasters.Database.Query("DELETE FROM M_SystemNetwork WHERE LogInKey = 'OTHER-PC'")
        End Try
    End Sub

    ''' <summary>
    ''' Adds a group straight into M_New_UserGroup, using the name as description too, and returns
    ''' the Fin_UserGroupCode the table gave it. If two groups share the name, the code of the first
    ''' row read is returned.
    ''' </summary>
    Private Function AddGroup(ByVal sName As String) As Integer
        dbMasters.Database.Query("INSERT INTO M_New_UserGroup (GroupName, Description) VALUES ('" & sName & "', '" & sName & "')")
        Return CInt(dbMasters.Database.Query("SELECT Fin_UserGroupCode FROM M_New_UserGroup WHERE GroupName = '" & sName & "'").Rows(0)(0))
    End Function

    ''' <summary>
    ''' Deletes the group's company access and its rights before the group itself, children first.
    ''' </summary>
    Private Sub RemoveGroup(ByVal iGroup As Integer)
        dbMasters.Database.Query("DELETE FROM M_UserGroup_Access WHERE GroupId = " & iGroup)
        dbMasters.Database.Query("DELETE FROM M_New_GroupAccess WHERE Fin_UserGroupCode = " & iGroup)
        dbMasters.Database.Query("DELETE FROM M_New_UserGroup WHERE Fin_UserGroupCode = " & iGroup)
    End Sub

    <Fact>
    Public Sub User_AddedInAGroup_GetsTheCompany_AndLogsIn_AndASecondWithTheSameIdIsRefused()
        Dim iGroup As Integer = AddGroup("Clerks")
        Try
            Using scr As New Screen(New FinDefTax.M_User)
                ' The same ID twice, differing only in case. The second save must be refused, so
                ' the loop ends with that refusal marked on the user ID box.
                For Each sUser As String In {"CLERK1", "clerk1"}
                    scr.AddNew()
                    scr.Type("txtUserId", sUser)
                    scr.Type("txtUserName", "Clerk One")
                    scr.Type("txtPassword", "pw1")
                    scr.Type("txtRepassword", "pw1")
                    ' The group is chosen by its code through SelectedValue, so the combo's values
                    ' are group codes.
                    scr.Field(Of ComboBox)("CmbUserGroup").SelectedValue = iGroup
                    scr.Press("btnSaveNNew")
                Next
                Assert.Equal("This user ID already exists.", scr.ErrorOn("txtUserId"))
                Assert.Contains("CLERK1", scr.GridValues("UserLogin"))

                scr.Open("UserLogin", "CLERK1")
                ' Opening the saved user must show the group it was saved with.
                Assert.Equal(iGroup, CInt(scr.Field(Of ComboBox)("CmbUserGroup").SelectedValue))
                scr.Type("txtUserName", "Clerk Uno")
                ' Save & New on the opened user stores the new name under the same UserLogin.
                scr.Press("btnSaveNNew")
                Assert.Equal("Clerk Uno", dbMasters.Database.Query("SELECT UserName FROM M_User WHERE UserLogin = 'CLERK1'").Rows(0)(0))
            End Using
            Dim tblUser As DataTable = dbMasters.Database.Query("SELECT LoginId, UserName, UserPassword FROM M_User WHERE UserLogin = 'CLERK1'")
            ' Exactly one row for CLERK1, with the password read back as typed (pw1).
            Assert.Equal(1, tblUser.Rows.Count)
            Assert.Equal("pw1", tblUser.Rows(0)("UserPassword"))
            ' Saving the user also gave it the test company: an M_UserGroup_Access row for its
            ' login id holding its group and the company.
            Dim tblAccess As DataTable = dbMasters.Database.Query("SELECT GroupId, CompanyId FROM M_UserGroup_Access WHERE LoginId = " & CInt(tblUser.Rows(0)("LoginId")))
            Assert.Equal(iGroup, CInt(tblAccess.Rows(0)("GroupId")))
            Assert.Equal(dbMasters.CompanyID, CStr(tblAccess.Rows(0)("CompanyId")))

            ' The log-in's OK with the user's password: the session becomes the user's, then the company list
            ' opens (closed here unread).
            BaseDatabase.ProgramGlobal("gActivationKey") = "THIS-PC"
            Dim frmLogin As New FinDefTax.M_Login
            ' The log-in is run through clsLogin with the form passed in, instead of pressing the
            ' form's OK button; a MessageWatch of its own collects what it shows.
            Call New MessageWatch(frmLogin).Run(Sub() Call New FinDefTax.clsLogin().gf_RetrieveRecord(frmLogin, "CLERK1", "pw1"))
            ' The session globals now belong to the clerk: the login id from M_User and the
            ' renamed name, Clerk Uno.
            Assert.Equal(CStr(tblUser.Rows(0)("LoginId")), CStr(BaseDatabase.ProgramGlobal("gLoginId")))
            Assert.Equal("Clerk Uno", CStr(BaseDatabase.ProgramGlobal("gLoginName")))
        Finally
            ' The user is deleted before its group; LogIn then puts ADMIN's globals back, since
            ' the log-in replaced them.
            dbMasters.Database.Query("DELETE FROM M_User WHERE UserLogin = 'CLERK1'")
            RemoveGroup(iGroup)
            dbMasters.LogIn()
        End Try
    End Sub

    ''' <summary>
    ''' Works the location screen as a user of iGroup by setting clsData.UserGroupId before the form
    ''' opens, and gathers every message into lstMessages. If the group may not view the screen, the
    ''' form is already disposed when Screen's constructor returns; its messages are kept and no add
    ''' is tried.
    ''' </summary>
    Private Sub AddLocationAs(ByVal iGroup As Integer, ByVal sCode As String, ByVal lstMessages As List(Of String))
        FinDefTax.clsData.UserGroupId = iGroup
        Using scr As New Screen(New FinDefTax.M_AR_Location)
            If scr.Form.IsDisposed Then
                lstMessages.AddRange(scr.Messages.Messages)
                Return
            End If
            scr.AddNew()
            scr.Type("txtMainCategoryCode", sCode)
            scr.Type("txtDescription", "Location " & sCode)
            scr.Press("btnSaveNNew")
            lstMessages.AddRange(scr.Messages.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub GroupAccess_RightsGiven_LetTheGroupsUsersSaveOnTheSetupScreens()
        Dim iGroup As Integer = AddGroup("Keepers")
        Try
            ' A group without rights: its users may not even open the screen.
            Dim lstMessages As New List(Of String)
            AddLocationAs(iGroup, "L1", lstMessages)
            ' Exactly one message, the view refusal on opening, and no add was tried.
            Assert.Equal({"You have no right to view this screen."}, lstMessages)

            ' The administrator gives the group every right of the multi-segment setup screens.
            dbMasters.LogIn()
            ' Opening the group's row on M_GroupAccess must select that group in cboGroup, checked
            ' by its code.
            Using scr As New Screen(New FinDefTax.M_GroupAccess)
                scr.Open("GroupName", "Keepers")
                Dim cboGroup As ComboBox = scr.Field(Of ComboBox)("cboGroup")
                Assert.Equal(iGroup, CInt(cboGroup.SelectedValue))
                ' The privilege tree sits inside the lvReports control. Selecting the
                ' MultiSgmtProfile node makes Select All tick that node's rights.
                Dim tvMenu As TreeView = scr.Form.Controls.Find("lvReports", True)(0).Controls.OfType(Of TreeView).First
                tvMenu.SelectedNode = tvMenu.Nodes.Find("MultiSgmtProfile", True)(0)
                scr.Field(Of CheckBox)("ChkSelectAll").Checked = True
                scr.Press("btnSaveNNew")
                ' The rights save must go through without any message.
                Assert.Empty(scr.Messages.Messages)
            End Using
            ' The node's rights are stored under the detail code MultiProfile. Only the save right
            ' is checked here; the add below shows the view right as well.
            Dim tblRights As DataTable = dbMasters.Database.Query("SELECT GA_Save, GA_Delete, GA_View FROM M_New_GroupAccess WHERE Fin_UserGroupCode = " & iGroup & " AND UserPrivilege_DetailCode = 'MultiProfile'")
            Assert.True(CBool(tblRights.Rows(0)("GA_Save")))

            lstMessages.Clear()
            AddLocationAs(iGroup, "L2", lstMessages)
            ' The same group now opens the screen and saves without any message, and L2 is stored.
            Assert.Empty(lstMessages)
            Assert.Equal(1, dbMasters.Database.Query("SELECT * FROM M_AR_Location WHERE Code = 'L2'").Rows.Count)
        Finally
            ' Deletes every location, then the group with its access and rights, and makes the
            ' session ADMIN's again.
            dbMasters.Database.Query("DELETE FROM M_AR_Location")
            RemoveGroup(iGroup)
            dbMasters.LogIn()
        End Try
    End Sub

    ''' <summary>
    ''' A user whose group may not view the asset register is refused it, and the screen closes without asking
    ''' "Save the changes?" (Mono's Form.Close validates every box; Windows only the one with the focus).
    ''' </summary>
    <Fact>
    Public Sub AssetRegister_RefusedToAGroupWithoutRights_ClosesWithoutAQuestion()
        ' The new group has no rights rows, and setting UserGroupId makes the screen check its
        ' rights against that group.
        Dim iGroup As Integer = AddGroup("Outsiders")
        FinDefTax.clsData.UserGroupId = iGroup
        Try
            Using scr As New Screen(New FinDefTax.M_AR_AssetRegister)
                ' The refusal must be the only message, with no save question, and the form is
                ' already disposed when the constructor returns.
                Assert.Equal({"You have no right to view this screen."}, scr.Messages.Messages)
                Assert.True(scr.Form.IsDisposed)
            End Using
        Finally
            RemoveGroup(iGroup)
            dbMasters.LogIn()
        End Try
    End Sub

    <Fact>
    Public Sub UserUtility_UserGivenAGroupOfTheCompany_IsShownInItWhenOpenedAgain()
        Dim iGroup As Integer = AddGroup("Viewers")
        ' A user of the new group is added straight into M_User, so it has no company access yet.
        dbMasters.Database.Query("INSERT INTO M_User (UserLogin, UserPassword, UserName, GroupId) VALUES ('VIEW1', 'pw', 'Viewer One', " & iGroup & ")")
        Try
            ' The tick and group as the user sets them, saved as the toolbar's Process saves them (it then restarts the program).
            Using scr As New Screen(New FinDefTax.M_UserUtility)
                Dim dgUsers As DataGridView = scr.Field(Of DataGridView)("dgUserUtility")
                Dim rowUser As DataGridViewRow = dgUsers.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("UserLogin").Value) = "VIEW1")
                ' The group is set by its code and the Select box ticked in the user's row, as a
                ' user would set them in the grid.
                rowUser.Cells("Group").Value = iGroup
                rowUser.Cells("Select").Value = True
                ' The form's own instance, read from the private field pclsUserUtility.
                Dim clsUtility As FinDefTax.clsUserUtility = CType(scr.Form.GetType.GetField("pclsUserUtility", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(scr.Form), FinDefTax.clsUserUtility)
                scr.Messages.Run(Sub()
                                     ' Validate must pass before the save, which is given the
                                     ' screen name M_UserUtility.
                                     Assert.True(clsUtility.gf_Validate(dgUsers))
                                     Assert.True(clsUtility.gf_SaveRecord(dgUsers, "M_UserUtility"))
                                 End Sub)
                Assert.Empty(scr.Messages.Messages)
            End Using
            Using scr As New Screen(New FinDefTax.M_UserUtility)
                Dim rowUser As DataGridViewRow = scr.Field(Of DataGridView)("dgUserUtility").Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("UserLogin").Value) = "VIEW1")
                ' A fresh screen must show the saved group and the tick for VIEW1.
                Assert.Equal(iGroup, CInt(rowUser.Cells("Group").Value))
                Assert.True(CBool(rowUser.Cells("Select").Value))
            End Using
            ' Exactly one access row links the new group to the test company.
            Assert.Equal(1, dbMasters.Database.Query("SELECT * FROM M_UserGroup_Access WHERE GroupId = " & iGroup & " AND CompanyId = " & dbMasters.CompanyID).Rows.Count)
        Finally
            dbMasters.Database.Query("DELETE FROM M_User WHERE UserLogin = 'VIEW1'")
            RemoveGroup(iGroup)
        End Try
    End Sub

    ''' <summary>A user moved to another group on M_UserUtility and unticked there loses the company.</summary>
    <Fact>
    Public Sub UserUtility_UserUntickedAfterHisGroupIsChanged_LosesTheCompany()
        ' Two groups: the user starts in Readers and is moved to Writers.
        Dim iGroup As Integer = AddGroup("Readers")
        Dim iOther As Integer = AddGroup("Writers")
        dbMasters.Database.Query("INSERT INTO M_User (UserLogin, UserPassword, UserName, GroupId) VALUES ('READ1', 'pw', 'Reader One', " & iGroup & ")")
        Dim sLoginId As String = CStr(dbMasters.Database.Query("SELECT LoginId FROM M_User WHERE UserLogin = 'READ1'").Rows(0)(0))
        ' Gives the reader the test company through an access row under its first group.
        dbMasters.Database.Query("INSERT INTO M_UserGroup_Access (GroupId, CompanyId, LoginId) VALUES (" & iGroup & ", " & dbMasters.CompanyID & ", " & sLoginId & ")")
        Try
            Using scr As New Screen(New FinDefTax.M_UserUtility)
                Dim dgUsers As DataGridView = scr.Field(Of DataGridView)("dgUserUtility")
                Dim rowUser As DataGridViewRow = dgUsers.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("UserLogin").Value) = "READ1")
                ' The group change and the removed tick go into the same save.
                rowUser.Cells("Group").Value = iOther
                rowUser.Cells("Select").Value = False
                Dim clsUtility As FinDefTax.clsUserUtility = CType(scr.Form.GetType.GetField("pclsUserUtility", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(scr.Form), FinDefTax.clsUserUtility)
                ' No Validate here; the save alone is expected to drop the access.
                scr.Messages.Run(Sub() Assert.True(clsUtility.gf_SaveRecord(dgUsers, "M_UserUtility")))
            End Using
            ' Checked by login id alone, so no access row may be left under either group.
            Assert.Equal(0, dbMasters.Database.Query("SELECT * FROM M_UserGroup_Access WHERE LoginId = " & sLoginId).Rows.Count)
        Finally
            ' The user is removed first, then both groups with their access and rights.
            dbMasters.Database.Query("DELETE FROM M_User WHERE UserLogin = 'READ1'")
            RemoveGroup(iGroup)
            RemoveGroup(iOther)
        End Try
    End Sub
End Class
