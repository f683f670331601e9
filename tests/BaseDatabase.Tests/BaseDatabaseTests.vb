Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The shipped base database as the program uses it: the seeded administrator logs in through clsLogin
''' (a wrong password is refused), and clsMenu builds the menu's tabs, buttons and screens from M_MENU.
''' </summary>
Public Class BaseDatabaseTests
    Implements IDisposable

    Private ReadOnly dbBase As New BaseDatabase
    Private ReadOnly frmLogin As New FinDefTax.M_Login

    Public Sub New()
        FinDefTax.clsError.resourcesError.InitializeResources()
        BaseDatabase.ProgramGlobal("gclsError") = New FinDefTax.clsError
        BaseDatabase.ProgramGlobal("gclsLogin") = New FinDefTax.clsLogin
        BaseDatabase.ProgramGlobal("gLoginId") = Nothing
        BaseDatabase.ProgramGlobal("gLoginName") = Nothing
        ' The network session table and this machine's session row, as the patch and the seat count
        ' (clsConnection.gf_NetworkCount) leave them before the log-in.
        dbBase.Query("CREATE TABLE M_SystemNetwork (LogInKey nvarchar(100) NULL, LoginId int NULL, CompanyID int NULL)")
        dbBase.Query("INSERT INTO M_SystemNetwork (LogInKey, CompanyID) VALUES ('BASEDB-TEST', 0)")
        BaseDatabase.ProgramGlobal("gActivationKey") = "BASEDB-TEST"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        frmLogin.Dispose()
        dbBase.Dispose()
    End Sub

    ''' <summary>
    ''' Shows the log-in window; what its loading reports of this test host (no FMerge_theme.xml beside it)
    ''' is closed and left out of the messages.
    ''' </summary>
    Private Function ShowLogin() As MessageWatch
        Dim mwMessages As New MessageWatch(frmLogin)
        mwMessages.Run(Sub() frmLogin.Show())
        mwMessages.Messages.Clear()
        Return mwMessages
    End Function

    ''' <summary>The log-in's check of the user (M_Login's OK button after the seat and version checks).</summary>
    Private Sub Login(ByVal frmForm As FinDefTax.M_Login, ByVal sUser As String, ByVal sPassword As String)
        CType(BaseDatabase.ProgramGlobal("gclsLogin"), FinDefTax.clsLogin).gf_RetrieveRecord(frmForm, sUser, sPassword)
    End Sub

    <Fact>
    Public Sub Login_WithTheSeededAdministrator_OpensTheSession()
        Dim mwMessages As MessageWatch = ShowLogin()
        ' On success the log-in hides itself and shows the company selection modally; the watch
        ' closes that window as the user would by choosing nothing.
        mwMessages.Run(Sub() Login(frmLogin, "ADMIN", "admin"))

        Assert.Equal("2", CStr(BaseDatabase.ProgramGlobal("gLoginId")))
        Assert.Equal("Administrator", CStr(BaseDatabase.ProgramGlobal("gLoginName")))
        Assert.False(frmLogin.Visible)
        Assert.Equal(2, CInt(dbBase.Query("SELECT LoginId FROM M_SystemNetwork WHERE LogInKey = 'BASEDB-TEST'").Rows(0)("LoginId")))
    End Sub

    <Fact>
    Public Sub Login_WithAWrongPassword_IsRefused()
        Dim mwMessages As MessageWatch = ShowLogin()
        mwMessages.Run(Sub() Login(frmLogin, "ADMIN", "not-the-password"))

        Assert.Contains("The user ID or password is wrong.", Assert.Single(mwMessages.Messages))
        Assert.Null(BaseDatabase.ProgramGlobal("gLoginId"))
        Assert.True(frmLogin.Visible)
        Assert.True(IsDBNull(dbBase.Query("SELECT LoginId FROM M_SystemNetwork WHERE LogInKey = 'BASEDB-TEST'").Rows(0)("LoginId")))
    End Sub

    <Fact>
    Public Sub CreateMenu_BuildsTheTabsButtonsAndScreensOfTheMenu()
        Dim tabMenu As New TabControl
        Dim clsMenuBuilder As New FinDefTax.clsMenu
        clsMenuBuilder.CreateMenu(tabMenu)

        Assert.Equal({"Setup", "Data Entry", "Reports", "Tools", "Security"}, tabMenu.TabPages.Cast(Of TabPage).Select(Function(tp) tp.Text).ToArray)
        Dim lstButtons As List(Of Button) = tabMenu.TabPages(0).Controls.Cast(Of Control).SelectMany(Function(c) c.Controls.OfType(Of Button)).ToList
        Assert.Equal({"Company", "Asset Setup", "General Setup"}, lstButtons.Select(Function(b) b.Text).ToArray)

        ' A button lists its screens: caption, class name and Form 'True' (only those open).
        clsMenuBuilder.btn_click(lstButtons(1), EventArgs.Empty)
        Dim lvScreens As ListView = tabMenu.TabPages(0).Controls("Secpanel").Controls.OfType(Of ListView).Single
        Dim lstScreens = lvScreens.Items.Cast(Of ListViewItem).Select(Function(it) it.Text & "=" & it.SubItems(1).Text & "/" & CStr(it.Tag)).ToArray
        Assert.Equal({"Asset Type=M_AR_AssetType/True", "Main Category=M_AR_MainCategory/True", "Sub Category=M_AR_SubCategory/True",
                      "Capital Allowance Class=M_AR_CAClass/True", "Asset Register=M_AR_AssetRegister/True",
                      "Capital Allowance Item=M_AR_CAItem/True"}, lstScreens)
    End Sub

End Class
