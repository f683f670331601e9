Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Import Asset Items (T_AR_Automation_ARItem) on a company made by the new-company wizard: the wizard's capital
''' allowance classes, named in the workbook by their code and description, as a user types them.
''' </summary>
<Collection("Excel")>
Public Class AssetItemClassTests
    Implements IClassFixture(Of ProgramFiles)

    ''' <summary>
    ''' The collection fixture shared by every class marked "Excel": its database, folder and
    ''' program globals are the same objects across those classes, so rows this test adds stay there
    ''' for the tests that run after it.
    ''' </summary>
    Private ReadOnly dbExcel As ExcelDatabase

    ''' <summary>
    ''' files is not kept; asking for it makes xUnit build the ProgramFiles class fixture before
    ''' this class runs. The splash-form global is set before any screen is opened.
    ''' </summary>
    Public Sub New(ByVal dbFixture As ExcelDatabase, ByVal files As ProgramFiles)
        dbExcel = dbFixture
        BaseDatabase.ProgramGlobal("AnimatedSplashFrom") = New FinDefTax.Animated
    End Sub

    <Fact>
    Public Sub ARItemScreen_ImportsAnItemOfEachCAClassOfAWizardCompany()
        ' A new name on each run, so the later lookup of M_CompanyProfile by CompanyName finds
        ' this company's row alone.
        Dim sName As String = "Class Co " & Guid.NewGuid.ToString("N").Substring(0, 8)
        ' the company-access table the patch program (008) creates, which the wizard gives the new company's rights in
        dbExcel.Database.Query("IF OBJECT_ID('M_UserGroup_Access') IS NULL CREATE TABLE M_UserGroup_Access (GroupId Int NULL, CompanyId Int NULL, LoginId Int NULL)")
        ' The wizard gets login "2" and "Administrator", the same login id and name the fixture
        ' puts in the program globals.
        Using scrWizard As New Screen(New FMergeWizard.W_NewCompany(New FinDefTax.clsConnection, "2", "Administrator"))
            ' Each press runs through scrWizard.Run, and DoEvents lets the click's queued work
            ' finish before the next box is typed or the next button is pressed.
            Dim actPress As Action(Of String) = Sub(sButton) scrWizard.Run(Sub()
                                                                                CType(scrWizard.Control(sButton), Button).PerformClick()
                                                                                Application.DoEvents()
                                                                            End Sub)
            actPress("btnWelcomeNext")
            scrWizard.Type("txtCompanyName", sName)
            scrWizard.Type("txtCompanyRegNo", "123456-W")
            ' Each page's defaults are accepted. The company row is read right after these
            ' presses, so the last Next in this list must be the one that finishes the wizard.
            For Each sNext As String In {"btnCompanyInfoNext", "btnYesDefPeriodNext", "btnPrevTaxRateNext", "btnNonDeductPDNext", "btnNonDeductTDNext", _
                                         "btnDeferredIncomeNext", "btnDoubleNonTaxNext", "btnDeferredExpenditureNext", "btnNonBusinessIncomeNext"}
                actPress(sNext)
            Next
            ' Any message the wizard showed fails the test, and the joined messages become the
            ' failure text.
            Assert.True(scrWizard.Messages.Count = 0, String.Join(" | ", scrWizard.Messages))
        End Using
        ' The id is put into the SQL without quotes, so it must be numeric.
        Dim sCompanyID As String = CStr(dbExcel.Database.Query("SELECT CompanyID FROM M_CompanyProfile WHERE CompanyName = '" & sName & "'").Rows(0)(0))
        Dim dtClasses As DataTable = dbExcel.Database.Query("SELECT Code, Description FROM M_AR_RateOfCapitalAllowance WHERE CompanyID = " & sCompanyID & " ORDER BY Fin_Class_Code")
        ' Five wizard classes are expected. Their codes are kept as stored, and one of them has a
        ' trailing blank.
        Assert.Equal(5, dtClasses.Rows.Count)
        Assert.Contains("Plant and Machinery ", dtClasses.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Code"))))
        ' The company's AR profile, as the master screens leave it: the wizard's business source, a location and a department.
        dbExcel.Database.Query("INSERT INTO M_AR_Location (CompanyID, Code, Description) VALUES (" & sCompanyID & ", 'KL', 'Kuala Lumpur')")
        dbExcel.Database.Query("INSERT INTO M_AR_Department (CompanyID, Code, Description) VALUES (" & sCompanyID & ", 'FIN', 'Finance')")
        ' Each of the three tables holds one row for this company, so each MAX picks that row's
        ' key and the insert adds a single profile row.
        dbExcel.Database.Query("INSERT INTO M_AR_Profile (CompanyID, Fin_AR_BizSource_Code, Fin_AR_Location_Code, Fin_AR_Department_Code, ClaimIADispose) SELECT " & sCompanyID & _
                               ", MAX(B.Fin_AR_BizSource_Code), MAX(L.Fin_AR_Location_Code), MAX(D.Fin_AR_Department_Code), 0 FROM M_AR_BizSource B, M_AR_Location L, M_AR_Department D " & _
                               "WHERE B.CompanyID = " & sCompanyID & " AND L.CompanyID = " & sCompanyID & " AND D.CompanyID = " & sCompanyID)

        ' One item for each class in the template the program ships, its code and description as the user types them
        ' (no blank after "Plant and Machinery").
        Dim sHeadings() As String = ExcelDatabase.Sheet(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Template", "FinDeferTax - AR_CA_Item_Setup.xlsx"), "AR_Item_Setup")(0)
        ' One row per class: item K0..K4 with CA item CA-K0..CA-K4, the class code and description
        ' trimmed as a user would type them, rate 20 and financing 1.
        Dim lstRows As New List(Of Object())
        For intClass As Integer = 0 To dtClasses.Rows.Count - 1
            lstRows.Add(New Object() {"PLANT", "Plant", "MACH", "Machinery", "CLASS", "By class", "K" & intClass, "Item " & intClass, "CA-K" & intClass, "Allowance " & intClass, _
                                      Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "2026-03-15", CStr(dtClasses.Rows(intClass)("Code")).Trim, _
                                      CStr(dtClasses.Rows(intClass)("Description")).Trim, 20, Nothing, Nothing, 1})
        Next
        ' The workbook is written into the fixture's folder with the headings read from the
        ' template's first row.
        Dim sPath As String = dbExcel.Workbook("ARItemClasses.xlsx", "AR_Item_Setup", sHeadings, lstRows.ToArray)
        ' The screen imports into whatever company gCompanyID names, so it is switched to the
        ' wizard company and set back in Finally for the other tests in the collection.
        Dim sFixtureCompany As String = CStr(BaseDatabase.ProgramGlobal("gCompanyID"))
        BaseDatabase.ProgramGlobal("gCompanyID") = sCompanyID
        Try
            Using scr As New Screen(New FinDefTax.T_AR_Automation_ARItem)
                scr.Type("txtDefaultLoc", sPath)
                Dim sMessages As String = ScreenTests.Process(scr)
                Dim lstErrors As List(Of String()) = ExcelDatabase.Sheet(sPath, "ErrorList")
                ' Sheet returns Nothing when the workbook has no ErrorList sheet, so the import
                ' must not have refused any row. Otherwise the screen's messages and each error
                ' row become the failure text.
                Assert.True(lstErrors Is Nothing, sMessages & If(lstErrors Is Nothing, "", " | " & String.Join(" | ", lstErrors.Select(Function(r) String.Join(" ", r)))))
            End Using
        Finally
            BaseDatabase.ProgramGlobal("gCompanyID") = sFixtureCompany
        End Try
        ' Ordering by C.Code gives CA-K0..CA-K4, which is the order the rows were built in from
        ' dtClasses (ordered by Fin_Class_Code), so the two description arrays are compared
        ' position by position.
        Dim dtImported As DataTable = dbExcel.Database.Query("SELECT R.Description FROM M_AR_CAItem C INNER JOIN M_AR_RateOfCapitalAllowance R ON R.Fin_Class_Code = C.Fin_Class_Code " & _
                                                             "WHERE C.CompanyID = " & sCompanyID & " ORDER BY C.Code")
        Assert.Equal(dtClasses.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Description"))).ToArray, dtImported.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Description"))).ToArray)
    End Sub

End Class
