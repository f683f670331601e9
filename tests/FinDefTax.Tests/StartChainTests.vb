Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The rules of the start chain through the program's own classes on a copy of the base database: the
''' network seat count, the version check in network mode, the companies a user may open, and the
''' company that opening one makes current, with the main window's one menu window.
''' </summary>
Public Class StartChainTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of this class for each test, so each test gets its own dbBase,
    ''' and Dispose disposes it afterwards.
    ''' </summary>
    Private ReadOnly dbBase As New BaseDatabase
    ''' <summary>
    ''' WriteLicence overwrites this file beside the program, and Dispose deletes it, so the version
    ''' a theory case writes does not outlast that test.
    ''' </summary>
    Private ReadOnly sLicenceFile As String = Path.Combine(Application.StartupPath, "LanleTor.lic")
    Private ReadOnly sThemeFile As String = Path.Combine(Application.StartupPath, "FMerge_theme.xml")

    Public Sub New()
        ' The error resources and a fresh clsError go into the program's gclsError global before
        ' any test calls into the program's classes.
        FinDefTax.clsError.resourcesError.InitializeResources()
        BaseDatabase.ProgramGlobal("gclsError") = New FinDefTax.clsError
        ' The session and company-access tables as the patch leaves them.
        dbBase.Query("IF OBJECT_ID('M_SystemNetwork') IS NULL CREATE TABLE M_SystemNetwork (LogInKey nvarchar(100) NULL, LoginId int NULL, CompanyID int NULL)")
        dbBase.Query("IF OBJECT_ID('M_UserGroup_Access') IS NULL CREATE TABLE M_UserGroup_Access (GroupId int NULL, CompanyId int NULL, LoginId int NULL)")
        ' The program's connection file and a trial licence beside the program (here the test host).
        Dim sShippedTheme As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "FMerge_theme.xml")
        ' File.Copy throws when source and destination are the same file, so the copy runs only
        ' when the test output folder and the startup path differ.
        If Path.GetFullPath(sShippedTheme) <> Path.GetFullPath(sThemeFile) Then File.Copy(sShippedTheme, sThemeFile, True)
        ' Version 3.1.0 is the default for every test; only the version theory rewrites it with
        ' its own value.
        WriteLicence("3.1.0")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(sLicenceFile)
        dbBase.Dispose()
    End Sub

    ''' <summary>
    ''' The licence has one M_SecurityInformation row with TrialVersion "True" and one M_Version
    ''' row; columns are added untyped, so every value is a string, and WriteSchema stores those
    ''' definitions with the data.
    ''' </summary>
    Private Sub WriteLicence(ByVal sDETVersion As String)
        Dim dsLicence As New DataSet
        Dim dtSecurity As DataTable = dsLicence.Tables.Add("M_SecurityInformation")
        For Each sColumn As String In New String() {"CompanyName", "CompanyRegister", "RegisterUser", "RegisterEmail", "RegisterUnique", "RegisterKey", "ProductID", "ActivationKey", "TrialVersion"}
            dtSecurity.Columns.Add(sColumn)
        Next
        ' The values follow the column order above: only CompanyName and TrialVersion carry text,
        ' and the other seven columns are empty strings.
        dtSecurity.Rows.Add("Test Co", "", "", "", "", "", "", "", "True")
        dsLicence.Tables.Add("M_Version").Columns.Add("DETVersion")
        dsLicence.Tables("M_Version").Rows.Add(sDETVersion)
        dsLicence.WriteXml(sLicenceFile, XmlWriteMode.WriteSchema)
    End Sub

    ''' <summary>
    ''' Inserts a company, reads back its identity by name, and grants one login access to it; it
    ''' returns the ID as a string because that is what the program's selection methods take.
    ''' </summary>
    Private Function AddCompany(ByVal sName As String, ByVal iLoginWithAccess As Integer) As String
        Dim sCompanyID As String
        Using cnn As New SqlConnection(FinDefTax.clsConnection.strConnection)
            cnn.Open()
            ' The name fills both CompanyNo and CompanyName; CurrentYear '2026', ParameterID
            ' 'PERIOD' and DepValue2 6 are the values the opening test later expects in the
            ' program's globals.
            Dim cmdInsert As New SqlCommand("INSERT INTO M_CompanyProfile (CompanyNo, CompanyName, CurrentYear, ParameterID, DepValue1, DepValue2, DepAsset, DepDisposal) " &
                                            "VALUES (@Name, @Name, '2026', 'PERIOD', 12, 6, 1, 0)", cnn)
            cmdInsert.Parameters.AddWithValue("@Name", sName)
            cmdInsert.ExecuteNonQuery()
            ' ExecuteScalar returns the first column of the first row, so the lookup finds the
            ' company only by its name.
            Dim cmdID As New SqlCommand("SELECT CompanyID FROM M_CompanyProfile WHERE CompanyName = @Name", cnn)
            cmdID.Parameters.AddWithValue("@Name", sName)
            sCompanyID = CStr(cmdID.ExecuteScalar())
            ' GroupId and LoginId get the same number, which is why the opening test can expect
            ' clsData.UserGroupId to be 2 for login 2.
            Dim cmdAccess As New SqlCommand("INSERT INTO M_UserGroup_Access (GroupId, CompanyId, LoginId) VALUES (@Login, @CompanyID, @Login)", cnn)
            cmdAccess.Parameters.AddWithValue("@Login", iLoginWithAccess)
            cmdAccess.Parameters.AddWithValue("@CompanyID", CInt(sCompanyID))
            cmdAccess.ExecuteNonQuery()
        End Using
        Return sCompanyID
    End Function

    <Fact>
    Public Sub NetworkCount_WithASeatFree_TakesTheSeat()
        ' Two seats with one held by OTHER-PC leaves one free: the call must succeed and add
        ' exactly one row for THIS-PC.
        dbBase.Query("UPDATE M_SystemSetting SET Fin_Network = 2")
        dbBase.Query("INSERT INTO M_SystemNetwork (LogInKey) VALUES ('OTHER-PC')")

        Assert.True(FinDefTax.clsConnection.gf_NetworkCount("THIS-PC"))
        Assert.Equal(1, dbBase.Query("SELECT * FROM M_SystemNetwork WHERE LogInKey = 'THIS-PC'").Rows.Count)
    End Sub

    <Fact>
    Public Sub NetworkCount_WhenEverySeatIsTaken_IsRefused()
        ' One seat, already held by OTHER-PC: the call must return False, show exactly one
        ' message, and add no row for THIS-PC.
        dbBase.Query("UPDATE M_SystemSetting SET Fin_Network = 1")
        dbBase.Query("INSERT INTO M_SystemNetwork (LogInKey) VALUES ('OTHER-PC')")
        Dim mwMessages As New MessageWatch(Nothing)
        Dim bAllowed As Boolean

        ' The call runs inside mwMessages.Run so that the refusal's message is recorded in
        ' Messages for the assertions below.
        mwMessages.Run(Sub() bAllowed = FinDefTax.clsConnection.gf_NetworkCount("THIS-PC"))

        Assert.False(bAllowed)
        Assert.Equal("The number of users allowed on the network has been reached.", Assert.Single(mwMessages.Messages))
        Assert.Equal(0, dbBase.Query("SELECT * FROM M_SystemNetwork WHERE LogInKey = 'THIS-PC'").Rows.Count)
    End Sub

    <Theory>
    <InlineData("3.1.0", True)>
    <InlineData("3.0.9", False)>
    Public Sub NetworkVersion_InNetworkMode_MustEqualTheDatabaseVersion(ByVal sProgramVersion As String, ByVal bAccepted As Boolean)
        ' Each case writes its own program version into the licence before the check reads it.
        WriteLicence(sProgramVersion)
        Dim clsLoginCheck As New FinDefTax.clsLogin
        Dim txtVersion As New TextBox
        Dim mwMessages As New MessageWatch(Nothing)
        Dim bResult As Boolean

        ' The calls keep the program's order: the form is set up, the seats are counted, then the
        ' version is compared.
        clsLoginCheck.gf_IntializeForm(txtVersion)
        clsLoginCheck.gf_NetworkCount()
        mwMessages.Run(Sub() bResult = clsLoginCheck.gf_NetworkVersion(New FinDefTax.M_Login))

        ' The text box shows the server's version whichever licence version was written; 3.1.0 is
        ' accepted with no message, and 3.0.9 is refused with exactly one.
        Assert.Equal("Server Version 3.6.0", txtVersion.Text)
        Assert.Equal(bAccepted, bResult)
        Assert.Equal(If(bAccepted, 0, 1), mwMessages.Messages.Count)
    End Sub

    <Fact>
    Public Sub CompanySelection_ListsTheCompaniesOfTheLoggedInUser()
        ' Alpha is granted to login 2 and Beta to login 1, so as login 2 the grid must list Alpha
        ' alone.
        AddCompany("Alpha", 2)
        AddCompany("Beta", 1)
        BaseDatabase.ProgramGlobal("gLoginId") = "2"
        Using frmSelection As New FinDefTax.M_CompanySelection
            frmSelection.Show()
            Dim dgCompanies As DataGridView = CType(frmSelection.Controls.Find("dgCoSelection", True)(0), DataGridView)

            Assert.Equal(1, dgCompanies.Rows.Count)
            Assert.Equal("Alpha", CStr(dgCompanies.Rows(0).Cells("CompanyName").Value))
            ' The fifth column (index 4) is the Open column that the menu test clicks.
            Assert.Equal("Open", dgCompanies.Columns(4).Name)
        End Using
    End Sub

    <Fact>
    Public Sub OpeningACompany_MakesItTheCurrentCompanyOfTheSession()
        Dim sCompanyID As String = AddCompany("Alpha", 2)
        BaseDatabase.ProgramGlobal("gLoginId") = "2"
        BaseDatabase.ProgramGlobal("gActivationKey") = "THIS-PC"
        ' The session row starts with CompanyID 0, so the last assertion proves that opening the
        ' company wrote its ID into this machine's row.
        dbBase.Query("INSERT INTO M_SystemNetwork (LogInKey, LoginId, CompanyID) VALUES ('THIS-PC', 2, 0)")
        Dim clsSelection As New FinDefTax.clsCompanySelection

        ' gf_Validate runs before gf_RetrieveRecord, in the order the selection screen uses.
        Assert.True(clsSelection.gf_Validate(sCompanyID))
        Assert.True(clsSelection.gf_RetrieveRecord(Nothing, sCompanyID))

        Assert.Equal(sCompanyID, CStr(BaseDatabase.ProgramGlobal("gCompanyID")))
        Assert.Equal("Alpha", CStr(BaseDatabase.ProgramGlobal("gCompanyName")))
        Assert.Equal("2026", CStr(BaseDatabase.ProgramGlobal("gCurrentYear")))
        Assert.Equal("PERIOD", CStr(BaseDatabase.ProgramGlobal("gTransactionYearType")))
        ' DepValue2 was inserted as 6 by AddCompany and comes back as a number.
        Assert.Equal(6.0, CDbl(BaseDatabase.ProgramGlobal("gDepValue2")))
        Assert.Equal(2, FinDefTax.clsData.UserGroupId)
        Assert.Equal(CInt(sCompanyID), CInt(dbBase.Query("SELECT CompanyID FROM M_SystemNetwork WHERE LogInKey = 'THIS-PC'").Rows(0)(0)))
    End Sub

    <Fact>
    Public Sub OpeningACompany_ShowsTheMainWindowsOneMenu_WhichHomeKeepsAndSideBarHidesAndShows()
        AddCompany("Alpha", 2)
        BaseDatabase.ProgramGlobal("gLoginId") = "2"
        BaseDatabase.ProgramGlobal("gActivationKey") = "THIS-PC"
        dbBase.Query("INSERT INTO M_SystemNetwork (LogInKey, LoginId, CompanyID) VALUES ('THIS-PC', 2, 0)")
        ' The program's main window (mdiMain's default instance in My.Forms) with its Home tab, made and not
        ' shown, so its start-up (log-in) does not run; its children then stay out of the message watch.
        Dim oForms As Object = GetType(FinDefTax.clsLogin).Assembly.GetType("FinDefTax.My.MyProject").GetProperty("Forms", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)
        Dim frmMain As FinDefTax.mdiMain = CType(oForms.GetType.GetProperty("mdiMain").GetValue(oForms), FinDefTax.mdiMain)
        frmMain.AddPanel("Home", "Home")
        Dim mwMessages As New MessageWatch(frmMain)
        ' Control.OnClick is protected, so it is called through reflection to click the Home panel
        ' without a real mouse.
        Dim miClick As MethodInfo = GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic)

        ' Open on the company's row of the company selection.
        Dim frmSelection As New FinDefTax.M_CompanySelection
        ' A separate watch on the selection form records its messages apart from the main
        ' window's.
        Dim mwSelection As New MessageWatch(frmSelection)
        mwSelection.Run(Sub()
                            frmSelection.Show()
                            Dim dgCompanies As DataGridView = CType(frmSelection.Controls.Find("dgCoSelection", True)(0), DataGridView)
                            ' Column 4, row 0 is the Open cell of Alpha, the only row for login 2;
                            ' OnCellClick is protected and is invoked with the same coordinates.
                            dgCompanies.CurrentCell = dgCompanies.Rows(0).Cells(4)
                            GetType(DataGridView).GetMethod("OnCellClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(dgCompanies, {New DataGridViewCellEventArgs(4, 0)})
                        End Sub)
        ' Single throws when there are no M_Menu children or more than one, so this also checks
        ' that opening added exactly one menu window, the one held in M_Menu.
        Assert.Same(frmMain.M_Menu, frmMain.MdiChildren.Single(Function(f) TypeOf f Is FinDefTax.M_Menu))
        mwMessages.Run(Sub() miClick.Invoke(frmMain.Controls.Find("Home", True)(0), {EventArgs.Empty}))
        ' After the Home click, the same single menu window is still the only one.
        Assert.Same(frmMain.M_Menu, frmMain.MdiChildren.Single(Function(f) TypeOf f Is FinDefTax.M_Menu))

        ' View -> Side Bar, on the main window shown (without its start-up), after Home with the menu window shown.
        GetType(Form).GetEvent("Load").RemoveEventHandler(frmMain, [Delegate].CreateDelegate(GetType(EventHandler), frmMain, "mdiMain_Load"))
        frmMain.Show()
        miClick.Invoke(frmMain.Controls.Find("Home", True)(0), {EventArgs.Empty})
        ' The Side Bar item is found through the menu strip's ViewMenu drop-down, the path a user
        ' takes.
        Dim miSideBar As ToolStripMenuItem = CType(CType(CType(frmMain.Controls.Find("MenuStrip", True)(0), MenuStrip).Items("ViewMenu"), ToolStripMenuItem).DropDownItems("SideBarToolStripMenuItem"), ToolStripMenuItem)
        ' Each PerformClick toggles the menu window: the first hides it, the second shows it
        ' again.
        miSideBar.PerformClick()
        Assert.False(frmMain.M_Menu.Visible)
        miSideBar.PerformClick()
        Assert.True(frmMain.M_Menu.Visible)
        frmMain.Hide()
    End Sub

    <Fact>
    Public Sub ACompanyWithoutAccess_CannotBeOpened()
        Dim sCompanyID As String = AddCompany("Beta", 1)
        BaseDatabase.ProgramGlobal("gLoginId") = "2"

        ' Beta is granted only to login 1, so login 2 must be refused.
        Assert.False(New FinDefTax.clsCompanySelection().gf_Validate(sCompanyID))
    End Sub

End Class
