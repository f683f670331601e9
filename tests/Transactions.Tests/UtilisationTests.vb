Imports System.Data.SqlClient
Imports Xunit

''' <summary>
''' Capital allowances of a business source moved to another on the transfer screen and set against
''' its adjusted income on the utilisation screen.
''' Worked example: business source SVC, its item SRV1 with a CA item of class "Plant and machinery"
''' (initial 20%, annual 14%), CA addition 40,000 in period 1; profit before tax of SVC in period 1
''' 10,000; 3,000 of allowances transferred from SVC to TRD in period 1:
'''   utilisation of SVC, period 1: IA 20% x 40,000 = 8,000, AA (the year's, as the schedule of capital
'''     allowances gives it) 14% x 40,000 = 5,600, transfer -3,000: subtotal 8,000 + 5,600 - 3,000 = 10,600;
'''     net adjusted income 10,000 is less, so 10,000 is utilised; balance carried forward 600.
'''   period 2: the year's utilised to date 10,000.
''' </summary>
<Collection("Asset register")>
Public Class UtilisationTests
    Implements IDisposable
    Private ReadOnly db As AssetDatabase

    Public Sub New(ByVal fixture As AssetDatabaseFixture)
        db = fixture.Database
    End Sub

    ''' <summary>The program's globals back on the shared company after a test of a company of its own.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        AssetDatabase.BackOnTheSharedCompany()
    End Sub

    Private Shared Function OpenTransfer(ByVal sPeriod As String, ByVal intFrom As Integer, ByVal intTo As Integer) As Screen
        Dim scr As New Screen(New FinDefTax.Trx_AR_TransferCA)
        scr.Pick("cboPeriod", sPeriod, "FiscalMonth")
        scr.Pick("cboFromBizSource", CStr(intFrom), "Fin_AR_BizSource_Code")
        scr.Pick("cboToBizSource", CStr(intTo), "Fin_AR_BizSource_Code")
        Return scr
    End Function

    <Fact>
    Public Sub TransferredAllowancesAndIncomeSetTheAllowancesUtilised()
        Dim intSvc As Integer = db.AddSource(AssetDatabase.CompanyID, "SVC", "Services")
        Dim intTrd As Integer = CInt(db.Query("SELECT Fin_AR_BizSource_Code FROM M_AR_BizSource WHERE Code = 'TRD'").Rows(0)(0))
        Dim intCA As Integer
        Dim intItem As Integer = db.AddItem("SRV1", "FINTYPE2", 10, 1, intCA)
        db.Execute("UPDATE M_AR_AssetItem SET Fin_AR_BizSource_Code = @p0 WHERE Fin_AR_Item_Code = @p1", intSvc, intItem)
        Using scr As Screen = OpenEntry("1", intItem)
            scr.Type("txtACVQualifyingAddition", "40000")
            scr.Press("tlbBsForm_ToolBarbtnSaveNNew_Click")
        End Using
        Using scr As Screen = OpenCAEntry("1", intItem, intCA)
            scr.Type("txtCAExpenditureAddition", "40000")
            scr.Press("tlbBsForm_ToolBarbtnSaveNNew_Click")
        End Using
        db.Execute("INSERT INTO Trx_AR_PLBeforeTax (CompanyID, FiscalYear, FiscalMonth, Fin_AR_BizSource_Code, Amount) VALUES (@p0, @p1, '1', @p2, 10000)",
                   AssetDatabase.CompanyID, AssetDatabase.FiscalYear, intSvc)

        Using scr As Screen = OpenTransfer("1", intSvc, intSvc)
            scr.Type("txtAmount", "3000")
            ' A source cannot transfer to itself.
            scr.Press("tlbBsForm_ToolBarbtnSaveNNew_Click")
            Assert.NotEqual("", scr.ErrorOn("cboToBizSource"))
            scr.Pick("cboToBizSource", CStr(intTrd), "Fin_AR_BizSource_Code")
            scr.Type("txtAmount", "3000")
            scr.Type("txtRemarks", "to trading")
            scr.Press("tlbBsForm_ToolBarbtnSaveNNew_Click")
            Assert.True(scr.Messages.Count = 0, String.Join(" | ", scr.Messages))
            Assert.Equal({"SVC"}, scr.SummaryValues("FromBizSourceCode"))
        End Using

        Using scr As Screen = OpenUtilisation("1", intSvc)
            Assert.Equal(8000D, scr.Amount("txtIA"))
            Assert.Equal(5600D, scr.Amount("txtAA"))
            Assert.Equal(-3000D, scr.Amount("txtTransferCA"))
            Assert.Equal(10600D, scr.Amount("txtSubTotal"))
            Assert.Equal(10000D, scr.Amount("txtNetAdjIncome"))
            scr.Press("btnRefresh_Click")
            Assert.Equal(10000D, scr.Amount("txtCurrentCAUtilised"))
            Assert.Equal(600D, scr.Amount("txtBalCF"))
            scr.Press("tlbBsForm_ToolBarbtnSaveNNew_Click")
            Assert.True(scr.Messages.Count = 0, String.Join(" | ", scr.Messages))
        End Using
        Using scr As Screen = OpenUtilisation("2", intSvc)
            Assert.Equal(10000D, scr.Amount("txtTotalCAUtilised"))
        End Using

        ' The transfer retrieved as saved, then deleted: the utilisation no longer sees it.
        Using scr As Screen = OpenTransfer("1", intSvc, intTrd)
            Assert.Equal(3000D, scr.Amount("txtAmount"))
            Assert.Equal("to trading", scr.Control("txtRemarks").Text)
            scr.Answer("tlbBsForm_ToolBarbtnDelete_Click", "Yes")
        End Using
        Using scr As Screen = OpenUtilisation("1", intSvc)
            Assert.Equal(0D, scr.Amount("txtTransferCA"))
            Assert.Equal(10000D, scr.Amount("txtCurrentCAUtilised"))
        End Using
    End Sub

    ''' <summary>
    ''' The utilisation screen and the screens of the tax incentives and losses take the adjusted income of the computation
    ''' of chargeable income, for the source and the year to the period. Worked example, business source NAI: profit
    ''' before tax 40,000 in period 5 and a loss of 100,000 in period 12; its item MILL cost 243,000 in period 12,
    ''' depreciation 243,000 x 10% / 12 = 2,025. Period 5: 40,000. Period 12: 40,000 - 100,000 + 2,025 = -57,975 (not the
    ''' period's own -100,000) on the utilisation and Industrial Adjustment Allowance screens; with 2,025 of industrial
    ''' adjustment allowance utilised in period 6, the utilisation screen's net adjusted income less IAA is -60,000. The
    ''' Business Losses screen brings the year's loss, 57,975, forward to 2027 (not period 12's 100,000).
    ''' </summary>
    <Fact>
    Public Sub UtilisationIncentiveAndLossScreensTakeTheComputationsAdjustedIncomeOfTheYearToThePeriod()
        Dim intSource As Integer = db.AddSource(AssetDatabase.CompanyID, "NAI", "Net adjusted income")
        Dim intItem As Integer = db.AddItem("MILL", "FINTYPE2", 10, 1, 0)
        db.Execute("UPDATE M_AR_AssetItem SET Fin_AR_BizSource_Code = @p0 WHERE Fin_AR_Item_Code = @p1", intSource, intItem)
        Using scr As Screen = OpenEntry("12", intItem)
            scr.Type("txtACVQualifyingAddition", "243000")
            scr.ComputeWithRate("btnQualiPercent_Click")
            Assert.Equal(2025D, scr.Amount("txtADQualifyingCharrgePeriod"))
            scr.Press("tlbBsForm_ToolBarbtnSaveNNew_Click")
        End Using
        EnterProfit("5", intSource, "40000")
        EnterProfit("12", intSource, "-100000")
        Using scr As Screen = OpenUtilisation("12", intSource)
            Assert.Equal(-57975D, scr.Amount("txtNetAdjIncome"))
        End Using
        Using scr As New Screen(New FinDefTax.Trx_AR_IndustrialAdjustmentAllowance)
            scr.Pick("cboPeriod", "5", "FiscalMonth")
            scr.Pick("cboBizSource", CStr(intSource), "Fin_AR_BizSource_Code")
            Assert.Equal(40000D, scr.Amount("txtNetAdjIncome"))
            scr.Pick("cboPeriod", "12", "FiscalMonth")
            Assert.Equal(-57975D, scr.Amount("txtNetAdjIncome"))
        End Using
        db.Execute("INSERT INTO Trx_AR_IndustrialAdjustmentAllowance (CompanyID, FiscalYear, FiscalMonth, Fin_AR_BizSource_Code, Utilised) VALUES (@p0, @p1, '6', @p2, 2025)",
                   AssetDatabase.CompanyID, AssetDatabase.FiscalYear, intSource)
        Using scr As Screen = OpenUtilisation("12", intSource)
            Assert.Equal(-60000D, scr.Amount("txtNetAdjIncome"))
        End Using
        ' The Business Losses screen's procedure, as it is called for the first period of 2027.
        Dim prmBalanceBF As New SqlParameter("@nBalanceBF", SqlDbType.Decimal) With {.Direction = ParameterDirection.Output}
        FinDefTax.clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, "Finproc_Trx_AR_BusinessLosses_Computation",
            New SqlParameter("@sYear", "2027"), New SqlParameter("@sCompanyID", CStr(AssetDatabase.CompanyID)), New SqlParameter("@sPeriod", "1"),
            New SqlParameter("@Fin_AR_BizSource_Code", intSource), New SqlParameter("@nAggregate", SqlDbType.Decimal) With {.Direction = ParameterDirection.Output},
            New SqlParameter("@nChargeable", SqlDbType.Decimal) With {.Direction = ParameterDirection.Output}, prmBalanceBF)
        Assert.Equal(57975D, CDec(prmBalanceBF.Value))
    End Sub

    ''' <summary>The Deferred Taxation Movement (every business source, as the report calls it): one row's opening and closing difference.</summary>
    Private Function Movement(ByVal sPeriod As String, ByVal intCompany As Integer, ByVal intSeq As Integer) As Decimal()
        Dim dr As DataRow = db.Query("EXEC Finproc_Rpt_AR_ScheduleP1 @p0, @p1, @p2, 0, 1, 0, 0", BaseDatabase.ProgramGlobal("gCurrentYear"), sPeriod, CStr(intCompany)).Select("Seq = " & intSeq).Single
        Return {CDec(dr("OpeningDifference")), CDec(dr("ClosingDifference"))}
    End Function

    ''' <summary>The utilisation screen's CA B/F, CA utilised B/F, current and C/F.</summary>
    Private Shared Function Carried(ByVal scr As Screen) As Decimal()
        Return {scr.Amount("txtCABF"), scr.Amount("txtBFCAUtilised"), scr.Amount("txtCurrentCAUtilised"), scr.Amount("txtBalCF")}
    End Function

    ''' <summary>
    ''' After Year End of 2026, 2027's utilisation screen in sPeriod (AA, CA B/F, CA utilised B/F, current, C/F) and the
    ''' opening of row 6 of its Deferred Taxation Movement.
    ''' </summary>
    Private Function AfterYearEnd(ByVal intCompany As Integer, ByVal intSource As Integer, ByVal sPeriod As String) As Decimal()
        db.YearEnd(intCompany, 2026)
        Using scr As Screen = OpenUtilisation(sPeriod, intSource)
            Return {scr.Amount("txtAA")}.Concat(Carried(scr)).Concat({Movement(sPeriod, intCompany, 6)(0)}).ToArray
        End Using
    End Function

    ''' <summary>
    ''' A yearly company carries the unutilised allowances of 2026 into 2027 once, its balancing allowance with them.
    ''' 2026 (period 12): a lorry 30,000 (IA 20% = 6,000, kept on disposal) sold for 20,000: balancing allowance
    ''' 30,000 - 6,000 - 20,000 = 4,000; a machine 100,000: IA 20,000, AA 14% = 14,000. Subtotal 4,000 + 26,000 + 14,000 =
    ''' 44,000; 30,000 utilised: C/F 14,000; Deferred Taxation Movement row 6 closes at -14,000 (it was -10,000 with the
    ''' balancing allowance saved as 0); row 1, net carrying amount, closes at 130,000 - 30,000 = 100,000.
    ''' After Year End, 2027: CA B/F 14,000, utilised B/F 0 (2026's 30,000 is in the B/F), AA 14,000: C/F 28,000; row 6 opens
    ''' at -14,000 and row 1 at 100,000 (not 130,000 with the lorry disposed of in 2026 back).
    ''' </summary>
    <Fact>
    Public Sub YearlyCompanyCarriesTheYearsAllowancesAndBalancingAllowanceForwardOnce()
        Dim intCompany As Integer
        Dim intSource As Integer = NewCompany(db, "YEAR", intCompany)
        Dim intCA As Integer
        Dim intLorry As Integer = BoughtItem(db, "LRY", intCompany, intSource, "12", "30000", intCA)
        Using scr As Screen = OpenDisposal("12", intLorry, intCA)
            Assert.Equal(24000D, scr.Amount("txtTWDV"))
            scr.Type("txtCostQualifying", "30000")
            scr.Type("txtDisposalProceedQualifying", "20000")
            scr.Press("tlbBsForm_ToolBarbtnSaveNNew_Click")
        End Using
        BoughtItem(db, "MCH", intCompany, intSource, "12", "100000", intCA)
        Using scr As Screen = OpenUtilisation("12", intSource)
            Assert.Equal({4000D, 26000D, 14000D, 44000D}, {scr.Amount("txtNetBalancing"), scr.Amount("txtIA"), scr.Amount("txtAA"), scr.Amount("txtSubTotal")})
            scr.Type("txtCurrentCAUtilised", "30000")
            Assert.Equal({0D, 0D, 30000D, 14000D}, Carried(scr))
            scr.Press("tlbBsForm_ToolBarbtnSaveNClose_Click")
        End Using
        Assert.Equal({0D, -14000D}, Movement("12", intCompany, 6))
        Assert.Equal({0D, 100000D}, Movement("12", intCompany, 1))

        Assert.Equal({14000D, 14000D, 0D, 0D, 28000D, -14000D}, AfterYearEnd(intCompany, intSource, "12"))
        Assert.Equal(100000D, Movement("12", intCompany, 1)(0))
    End Sub

    ''' <summary>
    ''' A company by period counts the year's IA and AA once and each period's utilisation once, as the period's own.
    ''' A machine 120,000 in period 3: IA 20% = 24,000, AA 14% = 16,800, subtotal 40,800. Period 3 utilises 10,000:
    ''' C/F 30,800. Period 6: utilised B/F 10,000 (period 3's), current 0; 5,000 typed: C/F 40,800 - 15,000 = 25,800;
    ''' reopened it shows 5,000, and Save And Close keeps 5,000. Row 6 of period 12 closes at -25,800 (not -66,600 with
    ''' IA and AA counted on both rows). After Year End, 2027 period 1: CA B/F 25,800, utilised B/F 0, AA 16,800:
    ''' C/F 42,600.
    ''' </summary>
    <Fact>
    Public Sub CompanyByPeriodCountsTheYearsAllowancesOnceAndEachPeriodsUtilisationAsItsOwn()
        Dim intCompany As Integer
        Dim intSource As Integer = NewCompany(db, "PERIOD", intCompany)
        Dim intCA As Integer
        BoughtItem(db, "MCM", intCompany, intSource, "3", "120000", intCA)
        Using scr As Screen = OpenUtilisation("3", intSource)
            Assert.Equal(40800D, scr.Amount("txtSubTotal"))
            scr.Type("txtCurrentCAUtilised", "10000")
            Assert.Equal(30800D, scr.Amount("txtBalCF"))
            scr.Press("tlbBsForm_ToolBarbtnSaveNNew_Click")
        End Using
        Using scr As Screen = OpenUtilisation("6", intSource)
            Assert.Equal({0D, 10000D, 0D, 30800D}, Carried(scr))
            scr.Type("txtCurrentCAUtilised", "5000")
            Assert.Equal(25800D, scr.Amount("txtBalCF"))
            scr.Press("tlbBsForm_ToolBarbtnSaveNNew_Click")
        End Using
        For intSave As Integer = 1 To 2
            Using scr As Screen = OpenUtilisation("6", intSource)
                Assert.Equal({0D, 10000D, 5000D, 25800D}, Carried(scr))
                scr.Press("tlbBsForm_ToolBarbtnSaveNClose_Click")
            End Using
        Next
        Assert.Equal({0D, -25800D}, Movement("12", intCompany, 6))

        Assert.Equal({16800D, 25800D, 0D, 0D, 42600D, -25800D}, AfterYearEnd(intCompany, intSource, "1"))
    End Sub
End Class
