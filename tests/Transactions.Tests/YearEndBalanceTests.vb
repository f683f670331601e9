Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Year End (clsYearEnd.ProcessYearEnd, Finproc_YearEnd_Summary) closes the year's asset balances into its period-99
''' rows, which the next year's screens bring forward.
''' Worked example (a yearly company of its own, 12 periods, entries in period 12; VAN, 20 % depreciation, CA class
''' motor vehicles, initial 20 %, annual 20 %):
'''   2026: cost 50,000, CA expenditure and residual 50,000; depreciation 20 % x 50,000 = 10,000; IA 10,000, AA 10,000:
'''     residual carried forward 50,000 - 20,000 = 30,000.
'''   2027: cost b/f 50,000, depreciation b/f 10,000, charge 10,000; QE b/f 50,000, RE b/f 30,000, AA 10,000 (no IA).
'''   2028 (second Year End): cost b/f 50,000, depreciation b/f 20,000; QE b/f 50,000, RE b/f 30,000 - 10,000 = 20,000.
'''     Sold in period 12 for 15,000: TWDV 20,000 (no AA in the year of disposal), balancing allowance 5,000 (the screen's
'''     proceeds less TWDV, -5,000).
'''   2029 (third Year End): QE b/f 0, RE b/f 20,000 - 20,000 = 0 (not less 11/12 of an AA the year never gave).
''' </summary>
<Collection("Asset register")>
Public Class YearEndBalanceTests
    Implements IDisposable
    Private ReadOnly db As AssetDatabase
    Private intCompany, intItem, intCA As Integer

    Public Sub New(ByVal fixture As AssetDatabaseFixture)
        db = fixture.Database
        db.Execute(New Resources.ResourceManager("DatabasePatch.Resources", GetType(DatabasePatch.clsConnection).Assembly).GetString("Finproc_Rpt_ScheduleCapitalAllowances"))
    End Sub

    ''' <summary>The program's globals back on the shared company.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        AssetDatabase.BackOnTheSharedCompany()
    End Sub

    ''' <summary>The company, its own categories, CA class, van and CA item, and its year 2026; the program's globals on it.</summary>
    Private Sub AddCompany(ByVal sYearType As String)
        db.Execute("INSERT INTO M_CompanyProfile (CompanyName, CurrentYear, ParameterID, CAValue1, CAValue2, DepValue1, DepValue2, DepAsset, DepDisposal) VALUES ('Van Sdn Bhd', '2026', @p0, 1, 1, 1, 1, 1, 0)", sYearType)
        intCompany = CInt(db.Query("SELECT MAX(CompanyID) FROM M_CompanyProfile").Rows(0)(0))
        Dim intSource As Integer = db.AddSource(intCompany, "VAN", "Transport")
        db.Execute("INSERT INTO M_AR_Location (CompanyID, Code, Description) VALUES (@p0, 'HQ', 'Head Office')", intCompany)
        db.Execute("INSERT INTO M_AR_Department (CompanyID, Code, Description) VALUES (@p0, 'ADM', 'Administration')", intCompany)
        Dim intPlace As Integer = CInt(db.Query("SELECT MAX(Fin_AR_Location_Code) FROM M_AR_Location").Rows(0)(0))
        Dim intDepartment As Integer = CInt(db.Query("SELECT MAX(Fin_AR_Department_Code) FROM M_AR_Department").Rows(0)(0))
        db.Execute("INSERT INTO M_AR_Profile (CompanyID, Fin_AR_BizSource_Code, Fin_AR_Location_Code, Fin_AR_Department_Code, ClaimIADispose) VALUES (@p0, @p1, @p2, @p3, 0)", intCompany, intSource, intPlace, intDepartment)
        db.Execute("INSERT INTO M_AR_AssetsType (CompanyID, Code, Description) VALUES (@p0, 'PPE', 'Property, plant and equipment')", intCompany)
        db.Execute("INSERT INTO M_AR_MainCategory (CompanyID, Code, Description, Fin_AR_AssetType_Code) SELECT @p0, 'MV', 'Vehicles', MAX(Fin_AR_AssetType_Code) FROM M_AR_AssetsType", intCompany)
        db.Execute("INSERT INTO M_AR_SubCategory (CompanyID, Code, Description, Fin_AR_MainCategory_Code) SELECT @p0, 'VAN', 'Vans', MAX(Fin_AR_MainCategory_Code) FROM M_AR_MainCategory", intCompany)
        db.Execute("INSERT INTO M_AR_RateOfCapitalAllowance (CompanyID, Code, Description, InitialAllowanceRate, AnnualAllowanceRate) VALUES (@p0, 'HMV', 'Heavy machinery and motor vehicles', 20, 20)", intCompany)
        db.Execute("INSERT INTO M_AR_AssetItem (CompanyID, Fin_AR_SubCategory_Code, Code, Description, Fin_AR_BizSource_Code, Fin_AR_Location_Code, Fin_AR_Department_Code, " &
                   "DepreciationRatePercentage, DepreciationRateDenominator, DepreciationRateNumerator, TypeOfFinancingCode, ThresholdAmount, UseThreshold, RestrictCarryForward, " &
                   "NetBookValueRestriction) SELECT @p0, MAX(Fin_AR_SubCategory_Code), 'VAN', 'Van', @p1, @p2, @p3, 20, 0, 0, 'FINTYPE2', 0, 0, 0, 0 FROM M_AR_SubCategory", intCompany, intSource, intPlace, intDepartment)
        intItem = CInt(db.Query("SELECT MAX(Fin_AR_Item_Code) FROM M_AR_AssetItem").Rows(0)(0))
        db.Execute("INSERT INTO M_AR_CAItem (CompanyID, Code, Description, Fin_AR_Item_Code, DateOfPurchase, Fin_Class_Code, AnnualAllowanceRateFactor) " &
                   "SELECT @p0, 'CA-VAN', 'Allowance van', @p1, @p2, MAX(Fin_Class_Code), 0 FROM M_AR_RateOfCapitalAllowance", intCompany, intItem, New Date(2026, 1, 1))
        intCA = CInt(db.Query("SELECT MAX(Fin_AR_CAItem_Code) FROM M_AR_CAItem").Rows(0)(0))
        db.AddYear(intCompany, 2026)
        BaseDatabase.ProgramGlobal("gCompanyID") = CStr(intCompany)
        BaseDatabase.ProgramGlobal("gCurrentYear") = "2026"
        BaseDatabase.ProgramGlobal("gTransactionYearType") = sYearType
    End Sub

    ''' <summary>Year End as the wizard runs it once the user presses Process: the next year, working in it.</summary>
    Private Sub YearEnd()
        Using scr As New Screen(New FinDefTax.T_YearEnd)
            CType(scr.Control("rbtnYes"), RadioButton).Checked = True
            scr.Run(Sub() Call New FinDefTax.clsYearEnd().ProcessYearEnd(CType(scr.Form, FinDefTax.T_YearEnd)))
            Assert.True(scr.Messages.Contains("The process has been completed."), String.Join(" | ", scr.Messages))
        End Using
    End Sub

    ''' <summary>The entry screen's cost and accumulated depreciation brought forward, the CA entry's QE and RE brought forward and AA.</summary>
    Private Function BroughtForward(Optional ByVal sPeriod As String = "12") As Decimal()
        Dim decBF As New List(Of Decimal)
        Using scr As Screen = OpenEntry(sPeriod, intItem)
            decBF.AddRange({scr.Amount("txtACVQualifyingBalBF"), scr.Amount("txtADQualifingBalBF")})
        End Using
        Using scr As Screen = OpenCAEntry(sPeriod, intItem, intCA)
            decBF.AddRange({scr.Amount("txtCAExpdentireBalBf"), scr.Amount("txtCAResidualBalBf"), scr.Amount("txtCAAA")})
        End Using
        Return decBF.ToArray
    End Function

    Private Sub Save(ByVal scr As Screen)
        scr.Press("tlbBsForm_ToolBarbtnSaveNNew_Click")
        Assert.True(scr.Messages.All(Function(s) s.StartsWith("System in Progress")), String.Join(" | ", scr.Messages))
        scr.Dispose()
    End Sub

    ''' <summary>The van bought in period 12 of 2026, its depreciation computed, and Year End.</summary>
    Private Sub BuyAndCloseTheYear()
        Dim scr As Screen = OpenEntry("12", intItem)
        scr.Type("txtACVQualifyingAddition", "50000")
        Save(scr)
        scr = OpenCAEntry("12", intItem, intCA)
        scr.Type("txtCAExpenditureAddition", "50000")
        scr.Type("txtCAResidualAddition", "50000")
        Save(scr)
        ComputeDepreciation("12")
        YearEnd()
    End Sub

    <Fact>
    Public Sub YearEndCarriesTheAssetAndItsAllowancesIntoTheNextYears()
        AddCompany("YEAR")
        BuyAndCloseTheYear()
        Assert.Equal("2027", BaseDatabase.ProgramGlobal("gCurrentYear"))
        ComputeDepreciation("12")
        Assert.Equal(10000D, CDec(db.Query("SELECT B.Addition FROM Trx_AR_Entry_Main A INNER JOIN Trx_AR_Entry_Detail B ON A.Fin_AR_Entry_Code = B.Fin_AR_Entry_Code " &
                                           "WHERE A.Fin_AR_Item_Code = @p0 AND A.FiscalYear = '2027' AND A.FiscalMonth = '12' AND B.CodeType = 'AP' AND B.DataType = 'QUALIFYING'", intItem).Rows(0)(0)))
        Assert.Equal({50000D, 10000D, 50000D, 30000D, 10000D}, BroughtForward())
        ' The schedule of capital allowances of 2027 works the year out from every year's own rows: the closing rows add nothing.
        Dim drTotals As DataRow = db.Query("DECLARE @IA numeric(22, 7), @AA numeric(22, 7), @BF numeric(22, 7), @CF numeric(22, 7) " &
                                           "EXEC Finproc_Rpt_ScheduleCapitalAllowances '2027', '12', @p0, 0, @IA OUTPUT, @AA OUTPUT, @BF OUTPUT, @CF OUTPUT " &
                                           "SELECT @IA AS IA, @AA AS AA, @BF AS BF, @CF AS CF", CStr(intCompany)).Rows(0)
        Assert.Equal({0D, 10000D, 30000D, 20000D}, {CDec(drTotals("IA")), CDec(drTotals("AA")), CDec(drTotals("BF")), CDec(drTotals("CF"))})
        ' Back in the closed year (the wizard's "No"), what the transfer screen may move counts 2026 once: 50,000 each.
        Dim drTransfer As DataRow = db.Query("DECLARE @R float, @Q float EXEC Finproc_Trx_AR_Transfer_ValidatedRetrieve @p0, '2026', @p1, 'YEAR', @R OUTPUT, @Q OUTPUT SELECT @R AS R, @Q AS Q",
                                             CStr(intCompany), intCA).Rows(0)
        Assert.Equal({50000D, 50000D}, {CDec(drTransfer("Q")), CDec(drTransfer("R"))})

        ' A second Year End carries both years; run again for 2027 it replaces that year's closing rows.
        YearEnd()
        Assert.Equal({50000D, 20000D, 50000D, 20000D, 10000D}, BroughtForward())
        db.Execute("EXEC Finproc_YearEnd_Summary @p0, '2027', '2028', 0, 500000, 24, 500000, 24, 24, 70, 70, 70", CStr(intCompany))
        Assert.Equal({50000D, 20000D, 50000D, 20000D, 10000D}, BroughtForward())

        ' Sold in 2028: the disposal takes the cost, depreciation and TWDV brought forward.
        Dim scr As Screen = OpenDisposal("12", intItem, intCA)
        Assert.Equal(20000D, scr.Amount("txtTWDV"))
        scr.Type("txtCostQualifying", "50000")
        scr.Type("txtADQualifying", "20000")
        scr.Type("txtDisposalProceedQualifying", "15000")
        Assert.Equal(-5000D, scr.Amount("txtBABC"))
        Save(scr)
        YearEnd()
        Using scrCA As Screen = OpenCAEntry("12", intItem, intCA)
            Assert.Equal({0D, 0D}, {scrCA.Amount("txtCAExpdentireBalBf"), scrCA.Amount("txtCAResidualBalBf")})
        End Using
    End Sub

    ''' <summary>
    ''' A company by period: 2026's depreciation of period 12 is round(50,000 x 20 % / 12) = 833, its IA 10,000 and AA
    ''' 12/12 x 10,000; period 1 of 2027 brings forward cost 50,000, depreciation 833, QE 50,000, RE 30,000 and claims AA
    ''' round(1/12 x 10,000) = 833.
    ''' </summary>
    <Fact>
    Public Sub YearEndOfACompanyByPeriodOpensPeriodOne()
        AddCompany("PERIOD")
        BuyAndCloseTheYear()
        Assert.Equal({50000D, 833D, 50000D, 30000D, 833D}, BroughtForward("1"))
    End Sub
End Class
