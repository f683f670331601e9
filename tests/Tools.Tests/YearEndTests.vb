Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Year end (T_YearEnd, clsYearEnd, Finproc_YearEnd_Summary) as the user runs the wizard on the company's
''' year 2026: the backup first, the next year's periods and rates, the current tax balance carried forward,
''' the year moved on.
''' </summary>
<Collection("Tools")>
Public Class YearEndTests
    Private ReadOnly dbTools As ToolsDatabase

    Public Sub New(ByVal dbFixture As ToolsDatabase)
        dbTools = dbFixture
        dbTools.LogIn()
    End Sub

    <Fact>
    Public Sub YearEndOpensTheNextYearAndCarriesTheBalance()
        ' The main window's tabs as the menu leaves them (Home, and the wizard's own, which Finish takes away so that
        ' Tools -> Year End opens the wizard again).
        Dim oForms As Object = GetType(FinDefTax.mdiMain).Assembly.GetType("FinDefTax.My.MyProject").GetProperty("Forms", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).GetValue(Nothing)
        Dim frmMain As FinDefTax.mdiMain = CType(oForms.GetType.GetProperty("mdiMain").GetValue(oForms), FinDefTax.mdiMain)
        frmMain.AddPanel("Home", "Home")
        frmMain.AddPanel("T_YearEnd", "T_YearEnd")
        Using scrYearEnd As New ToolWindow(New FinDefTax.T_YearEnd)
            Assert.Equal("2027", scrYearEnd.Field(Of Control)("txtFiscalYear").Text)
            scrYearEnd.Click("btnWelcomeNext")
            scrYearEnd.Field(Of CheckBox)("chkBackup").Checked = True
            scrYearEnd.Type("txtLocation", IO.Path.Combine(dbTools.Folder, "YearEnd"))
            scrYearEnd.Click("btnPeriodSelNext")
            scrYearEnd.Type("txtFromTaxRate", "17.00")
            scrYearEnd.Click("btnYesDefPeriodNext")
            scrYearEnd.Click("btnNoDefPeriodNext")
            Assert.True(scrYearEnd.Field(Of GroupBox)("grpbProgress").Visible)
            scrYearEnd.Click("btnProcess", "Yes")

            Assert.Equal({"Do you want to run the year end?", "The process has been completed."}, scrYearEnd.Messages.ToArray)
            Assert.True(scrYearEnd.Field(Of GroupBox)("grpbFinish").Visible)
            scrYearEnd.Click("btnFinish")
            Assert.Empty(frmMain.Controls.Find("T_YearEnd", True))
        End Using

        ' The company backed up first, into an Export folder under the chosen one, as of the year closed.
        Assert.StartsWith("Tools Co-2026-", IO.Path.GetFileName(IO.Directory.GetFiles(IO.Path.Combine(dbTools.Folder, "YearEnd", "Export"), "*.xml").Single))
        Dim sCo As String = dbTools.CompanyID
        Assert.Equal("2027", BaseDatabase.ProgramGlobal("gCurrentYear"))
        Assert.Equal("2027", dbTools.Database.Query("SELECT CurrentYear FROM M_CompanyProfile WHERE CompanyID = " & sCo).Rows(0)(0))
        Dim dtPeriods As DataTable = dbTools.Database.Query("SELECT StartDate, EndDate FROM M_Period WHERE CompanyID = " & sCo & " AND FiscalYear = '2027' ORDER BY StartDate")
        Assert.Equal(12, dtPeriods.Rows.Count)
        Assert.Equal(New Date(2027, 1, 1), dtPeriods.Rows(0)("StartDate"))
        Assert.Equal(New Date(2027, 12, 31), dtPeriods.Rows(11)("EndDate"))
        Assert.Equal(17D, CDec(dbTools.Database.Query("SELECT FromTaxRate FROM M_TaxRate WHERE CompanyID = " & sCo & " AND FiscalYear = '2027'").Rows(0)(0)))
        ' 1000 brought into 2026, 400 paid in 2026: the current taxation report begins 2027 at 600.
        Assert.Equal(600D, CDec(dbTools.Database.Query("EXEC Finproc_Rpt_AR_CurrentTaxationLiabilities '2027', '12', '" & sCo & "', 0, 1").Select("Seq = 1")(0)("Amount")))
    End Sub

    <Fact>
    Public Sub YearEndRefusesAYearThatHasPeriods()
        Using scrYearEnd As New ToolWindow(New FinDefTax.T_YearEnd)
            scrYearEnd.Click("btnWelcomeNext")
            scrYearEnd.Type("txtFiscalYear", "2026")
            scrYearEnd.Click("btnPeriodSelNext")

            Assert.True(scrYearEnd.Field(Of GroupBox)("grpbPeriodSel").Visible)
            Assert.Empty(scrYearEnd.Messages)
        End Using
        Assert.Equal(12, dbTools.Database.Query("SELECT FiscalMonth FROM M_Period WHERE CompanyID = " & dbTools.CompanyID & " AND FiscalYear = '2026'").Rows.Count)
    End Sub
End Class
