Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports Fin_WorkFlow
Imports Xunit

''' <summary>
''' The PPE work-flow wizard (part 009) as the menu opens it, on a company the new-company wizard made.
''' </summary>
<Collection("Program files")>
Public Class WorkFlowTests

    ' One company for the work-flow tests, made by the new-company wizard.
    Private Shared iCompanyID As Integer

    ''' <summary>
    ''' xUnit passes in the shared ProgramFiles fixture, so the default-list and server files exist
    ''' before any wizard opens. The shared field is 0 until the first instance makes the company,
    ''' and every later instance reuses that company. Parallel runs are turned off for the assembly.
    ''' </summary>
    Public Sub New(ByVal files As ProgramFiles)
        If iCompanyID = 0 Then iCompanyID = NewCompanyWizardTests.CreateCompany("Work Flow Co " & Guid.NewGuid.ToString("N").Substring(0, 8))
    End Sub

    Private Function OpenWizard() As W_WorkFlow
        ' "YEAR" matches the ParameterID that the new-company test expects for a created company.
        ' DoEvents after Show lets the form finish loading before the welcome page's Next is
        ' pressed. The caller owns and disposes the returned form.
        Dim frm As New W_WorkFlow(New StandInConnection, New Form, iCompanyID, Today.Year, "YEAR", 1, "admin")
        frm.Show()
        Application.DoEvents()
        Press(frm, "btnWelcomeNext")
        Return frm
    End Function

    Private Shared Function Value(ByVal sSql As String, ByVal ParamArray prm As SqlParameter()) As Object
        Return StandInConnection.Scalar(sSql, prm)
    End Function

    ' Runs every page with these entries; the save happens on leaving the Transfer page.
    Private Sub SaveThroughWizard(ByVal sMain As String, ByVal sSub As String, Optional ByVal sAtCost As String = "", Optional ByVal sAtCostQualifying As String = "",
                                  Optional ByVal sDepreciation As String = "", Optional ByVal sDepreciationQualifying As String = "", Optional ByVal sTransfer As String = "")
        ' OpenWizard has already passed the welcome page, so typing starts on the main category
        ' page.
        Using box As New MessageBoxCatcher, frm As W_WorkFlow = OpenWizard()
            Type(frm, "txtMainCat", sMain)
            Press(frm, "btnMainCatNext")
            Type(frm, "txtSubCat", sSub)
            Press(frm, "btnSubCatNext")
            ' The optional amounts default to empty strings, which leaves those boxes blank.
            Type(frm, "txtTotalAdd_AC", sAtCost)
            Type(frm, "txtQA_AC", sAtCostQualifying)
            Type(frm, "txtTotalAdd_DEP", sDepreciation)
            Type(frm, "txtQA_DEP", sDepreciationQualifying)
            Press(frm, "btnQandNQNext")
            Type(frm, "txtTotalTransfer", sTransfer)
            Press(frm, "btnTransferNext")

            box.AssertNone()
            ' A visible disposal page shows that the Transfer page accepted its entries and moved
            ' on, which is where the save happens.
            Assert.True(Ctl(frm, "grpbDisposal").Visible)
        End Using
    End Sub

    <Fact>
    Public Sub WorkFlowSavesMainAndSubCategoryWithTheirQualifyingRows()
        ' At cost, 1000 of which 600 is qualifying; depreciation, 100 of which 60 is qualifying;
        ' and a transfer of 50.
        SaveThroughWizard("Plant and Machinery", "Motor Vehicles", "1000", "600", "100", "60", "50")

        Dim prmCo As New SqlParameter("@CompanyID", iCompanyID)
        ' The category names are literals unique to each test, so in the shared company each
        ' lookup finds one row.
        Dim iMain As Integer = CInt(Value("SELECT CategoryID FROM M_MainCategory WHERE CompanyID = @CompanyID AND Description = 'Plant and Machinery'", prmCo))
        Dim iSub As Integer = CInt(Value("SELECT SubCategoryID FROM M_SubCategory WHERE CompanyID = @CompanyID AND Description = 'Motor Vehicles' AND CategoryID = @Main",
                                         New SqlParameter("@CompanyID", iCompanyID), New SqlParameter("@Main", iMain)))
        Dim sWhere As String = " FROM M_QualifyingAndNon_Main WHERE CompanyID = @CompanyID AND SubCategoryID = @Sub AND FiscalYear = @Year"
        ' The lambda builds new parameters for every query, because a SqlParameter can belong to
        ' only one parameter collection, and Scalar adds each parameter to a new command.
        Dim Prm = Function() New SqlParameter() {New SqlParameter("@CompanyID", iCompanyID), New SqlParameter("@Sub", iSub), New SqlParameter("@Year", Today.Year.ToString)}
        ' Four rows are expected for this subcategory and fiscal year.
        Assert.Equal(4, CInt(Value("SELECT COUNT(*)" & sWhere, Prm())))
        ' Non-qualifying is the total less the qualifying part: 1000 - 600 at cost, 100 - 60 depreciation.
        Assert.Equal(400.0, CDbl(Value("SELECT Addition" & sWhere & " AND DataType = 'NONQUALIFYING' AND CodeType = 'CSR'", Prm())))
        Assert.Equal(40.0, CDbl(Value("SELECT Addition" & sWhere & " AND DataType = 'NONQUALIFYING' AND CodeType = 'AP'", Prm())))
        ' The transfer rows share one TransferID; the non-qualifying cost row carries the total transfer.
        Dim sDetails As String = " FROM M_QualifyingAndNon_Details WHERE CompanyID = @CompanyID AND FromSubCategoryID = @Sub AND FiscalYear = @Year"
        Assert.Equal(4, CInt(Value("SELECT COUNT(*)" & sDetails, Prm())))
        ' If MAX minus MIN is 0, all four detail rows carry the same TransferID.
        Assert.Equal(0, CInt(Value("SELECT MAX(TransferID) - MIN(TransferID)" & sDetails, Prm())))
        Assert.Equal(50.0, CDbl(Value("SELECT Amount" & sDetails & " AND DataType = 'NONQUALIFYING' AND CodeType = 'CSR'", Prm())))
    End Sub

    <Fact>
    Public Sub DuplicateMainCategoryNameIsRefused()
        ' The first pass saves the name through the whole wizard so that it already exists.
        SaveThroughWizard("Office Equipment", "Computers")

        Using box As New MessageBoxCatcher, frm As W_WorkFlow = OpenWizard()
            Type(frm, "txtMainCat", "Office Equipment")

            Press(frm, "btnMainCatNext")

            ' The refused name keeps the main page shown and the sub-category page hidden, marks
            ' the field, and opens no message box.
            Assert.True(Ctl(frm, "grpbMainCat").Visible)
            Assert.False(Ctl(frm, "grpbSubCat").Visible)
            Assert.Equal("This name already exists. Please enter another name.", ErrorOn(frm, "txtMainCat"))
            box.AssertNone()
        End Using
        ' The count is still one, so the refused attempt added no row.
        Assert.Equal(1, CInt(Value("SELECT COUNT(*) FROM M_MainCategory WHERE CompanyID = @CompanyID AND Description = 'Office Equipment'", New SqlParameter("@CompanyID", iCompanyID))))
    End Sub
End Class
