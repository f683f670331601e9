Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports FMergeWizard
Imports Xunit

''' <summary>
''' The new-company wizard (part 006) as company selection opens it, against the SQL Server stand-in.
''' </summary>
<Collection("Program files")>
Public Class NewCompanyWizardTests

    ' Runs the wizard page by page, ticking the first list of default accounts; returns the new CompanyID.
    Friend Shared Function CreateCompany(ByVal sName As String) As Integer
        ' The catcher's timer runs while the wizard is shown, and it closes any message box the
        ' wizard opens. Both the catcher and the form are disposed at End Using, so the form is
        ' gone before the query below. Login "1" is the same LoginId that the listing query in the
        ' test checks.
        Using box As New MessageBoxCatcher, frm As New W_NewCompany(New StandInConnection, "1", "admin")
            frm.Show()
            ' Each Press clicks a Next button and then calls DoEvents, so the page change the
            ' click starts is finished before the next control is typed into. The presses must
            ' follow the wizard's page order.
            Press(frm, "btnWelcomeNext")
            Type(frm, "txtCompanyName", sName)
            Type(frm, "txtCompanyRegNo", "123456-W")
            Press(frm, "btnCompanyInfoNext")
            Press(frm, "btnYesDefPeriodNext")
            Press(frm, "btnPrevTaxRateNext")
            ' Only this first default-account list is ticked. The test expects exactly six
            ' accounts, all of group type B-1, so ticking another list would change those counts.
            CType(Ctl(frm, "ChkNonDedExpPD"), CheckBox).Checked = True
            ' The remaining pages are passed with their defaults and nothing ticked.
            For Each sNext As String In {"btnNonDeductPDNext", "btnNonDeductTDNext", "btnDeferredIncomeNext", "btnDoubleNonTaxNext", "btnDeferredExpenditureNext", "btnNonBusinessIncomeNext"}
                Press(frm, sNext)
            Next

            ' This is checked before the finish page, so an unexpected box fails with its own text
            ' instead of a bare visibility failure.
            box.AssertNone()
            Assert.True(Ctl(frm, "grpbFinish").Visible)
        End Using
        ' The company is found by name, so callers must pass a unique one. If no row matches,
        ' ExecuteScalar gives Nothing, and CInt turns that into 0.
        Return CInt(StandInConnection.Scalar("SELECT CompanyID FROM M_CompanyProfile WHERE CompanyName = @Name", New SqlParameter("@Name", sName)))
    End Function

    ''' <summary>
    ''' sTable and sWhere are joined into the SQL text, so they must be the tests' own literals, and
    ''' sWhere must start with " AND". Only the company ID is a parameter.
    ''' </summary>
    Private Shared Function Count(ByVal sTable As String, ByVal iCompanyID As Integer, Optional ByVal sWhere As String = "") As Integer
        Return CInt(StandInConnection.Scalar("SELECT COUNT(*) FROM " & sTable & " WHERE CompanyID = @CompanyID" & sWhere, New SqlParameter("@CompanyID", iCompanyID)))
    End Function

    <Fact>
    Public Sub NewCompanyIsCreatedWithItsPeriodsTaxRatesAndDefaultListsAndListed()
        ' Eight hex characters of a GUID keep the name unique in the shared database, which
        ' CreateCompany relies on when it looks the company up by name.
        Dim sName As String = "Wizard Co " & Guid.NewGuid.ToString("N").Substring(0, 8)

        Dim iCompanyID As Integer = CreateCompany(sName)

        Dim sCurrentYear As String = Today.Year.ToString
        Assert.Equal(sCurrentYear, CStr(StandInConnection.Scalar("SELECT CurrentYear FROM M_CompanyProfile WHERE CompanyID = @CompanyID", New SqlParameter("@CompanyID", iCompanyID))))
        Assert.Equal("YEAR", CStr(StandInConnection.Scalar("SELECT ParameterID FROM M_CompanyProfile WHERE CompanyID = @CompanyID", New SqlParameter("@CompanyID", iCompanyID))))
        ' Two fiscal years with twelve periods each give the 24 periods, twelve of them in the
        ' current year. There is one tax-rate row per year.
        Assert.Equal(2, Count("M_Year", iCompanyID))
        Assert.Equal(24, Count("M_Period", iCompanyID))
        Assert.Equal(12, Count("M_Period", iCompanyID, " AND FiscalYear = '" & sCurrentYear & "'"))
        Assert.Equal(2, Count("M_TaxRate", iCompanyID))
        Assert.Equal(24.0, CDbl(StandInConnection.Scalar("SELECT AboveTaxRate FROM M_TaxRate WHERE CompanyID = @CompanyID AND FiscalYear = '" & sCurrentYear & "'", New SqlParameter("@CompanyID", iCompanyID))))
        ' Only the ticked list (non-deductible, permanent difference) becomes accounts.
        Assert.Equal(6, Count("M_AccCode", iCompanyID))
        Assert.Equal(6, Count("M_AccCode", iCompanyID, " AND GroupType = 'B-1'"))
        ' Five capital allowance rates are expected for the current year, and five rows in total
        ' in the AR table.
        Assert.Equal(5, Count("M_RateOfCapitalAllowance", iCompanyID, " AND FiscalYear = '" & sCurrentYear & "'"))
        Assert.Equal(5, Count("M_AR_RateOfCapitalAllowance", iCompanyID))

        ' Company selection lists it for the first user (its query, as clsCompanySelection sends it).
        Dim iListed As Integer = CInt(StandInConnection.Scalar(
            "SELECT COUNT(*) FROM M_CompanyProfile A WITH (NOLOCK) INNER JOIN M_UserGroup_Access B WITH (NOLOCK) ON A.CompanyID = B.CompanyId WHERE B.LoginId = @LoginId AND A.CompanyName = @Name",
            New SqlParameter("@LoginId", "1"), New SqlParameter("@Name", sName)))
        ' A count of exactly one means that a single access row for login "1" joins the new
        ' company.
        Assert.Equal(1, iListed)
    End Sub

    <Fact>
    Public Sub BlankCurrentPeriodIsRefused()
        ' This follows the same path as CreateCompany up to the period page, except that the
        ' current fiscal year box is emptied before its Next is pressed.
        Using box As New MessageBoxCatcher, frm As New W_NewCompany(New StandInConnection, "1", "admin")
            frm.Show()
            Press(frm, "btnWelcomeNext")
            Type(frm, "txtCompanyName", "Blank Period Co")
            Type(frm, "txtCompanyRegNo", "1-A")
            Press(frm, "btnCompanyInfoNext")
            Type(frm, "txtCurrentFiscalYear", "")

            Press(frm, "btnYesDefPeriodNext")

            ' A refusal shows in three ways: the period page stays visible, the tax-rate page
            ' stays hidden, and the message appears as an ErrorProvider mark on the field instead
            ' of in a message box.
            Assert.True(Ctl(frm, "grpbYesDefPeriod").Visible)
            Assert.False(Ctl(frm, "grpbPrevTaxRate").Visible)
            Assert.Equal("Current financial year cannot be blank.", ErrorOn(frm, "txtCurrentFiscalYear"))
            box.AssertNone()
        End Using
    End Sub
End Class
