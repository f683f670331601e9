Imports Xunit

''' <summary>
''' A hire-purchase item disposed of in the year, entered through the screens (its disposal saved against its CA item,
''' the asset item code 0), as the reports and the utilisation screen then show it.
''' Worked example: an item of its own business source, CA class "Plant and machinery" (initial 20%, annual 14%, 12
''' periods), cost 30,000 in period 1 (register and CA expenditure); sold in period 3 for 20,000:
'''   tax written-down value (the disposal screen) = 30,000 - AA of periods 1 and 2 (350 + 350) = 29,300, the IA
'''   6,000 given back as the AR profile does not let it be claimed on a disposal (ClaimIADispose off);
'''   balancing allowance 29,300 - 20,000 = 9,300.
''' </summary>
<Collection("Asset register")>
Public Class DisposalReportTests
    Private ReadOnly db As AssetDatabase

    Public Sub New(ByVal fixture As AssetDatabaseFixture)
        db = fixture.Database
    End Sub

    ''' <summary>
    ''' Enters the item, its cost and CA expenditure 30,000 (period sBought) and its disposal for 20,000 (period
    ''' sDisposed, the tax written-down value the screen retrieves checked); returns its business source (and its CA item).
    ''' </summary>
    Private Function DisposedItem(ByVal sCode As String, ByRef intCA As Integer,
                                  Optional ByVal sBought As String = "1", Optional ByVal sDisposed As String = "3", Optional ByVal decTWDV As Decimal = 29300D) As Integer
        Dim intSource As Integer = db.AddSource(AssetDatabase.CompanyID, sCode, "Source " & sCode)
        Dim intItem As Integer = db.AddItem(sCode, "FINTYPE2", 20, 1, intCA)
        db.Execute("UPDATE M_AR_AssetItem SET Fin_AR_BizSource_Code = @p0 WHERE Fin_AR_Item_Code = @p1", intSource, intItem)
        Using scr As Screen = OpenEntry(sBought, intItem)
            scr.Type("txtACVQualifyingAddition", "30000")
            scr.Press("tlbBsForm_ToolBarbtnSaveNNew_Click")
        End Using
        Using scr As Screen = OpenCAEntry(sBought, intItem, intCA)
            scr.Type("txtCAExpenditureAddition", "30000")
            scr.Press("tlbBsForm_ToolBarbtnSaveNNew_Click")
        End Using
        Using scr As Screen = OpenDisposal(sDisposed, intItem, intCA)
            Assert.Equal(decTWDV, scr.Amount("txtTWDV"))
            scr.Type("txtCostQualifying", "30000")
            scr.Type("txtDisposalProceedQualifying", "20000")
            scr.Press("tlbBsForm_ToolBarbtnSaveNNew_Click")
        End Using
        Assert.Equal(0, CInt(db.Query("SELECT Fin_AR_Item_Code FROM Trx_AR_Disposal_Main WHERE Fin_AR_CAItem_Code = @p0", intCA).Rows(0)(0)))
        Return intSource
    End Function

    ''' <summary>
    ''' The reports reach the disposed item through its CA item: balancing allowance 9,300 of the item and its business
    ''' source; the qualifying summary takes its cost 30,000 off (carried forward 0); the deferred-tax movement no longer
    ''' holds its carrying amount 30,000 (no depreciation charged) at the period's end.
    ''' </summary>
    <Fact>
    Public Sub DisposalOfAHirePurchaseItemReachesTheReportsThroughItsCAItem()
        Dim intCA As Integer
        Dim intSource As Integer = DisposedItem("HPD1", intCA)
        Using scr As Screen = OpenUtilisation("3", intSource)
            Assert.Equal(9300D, scr.Amount("txtNetBalancing"))
        End Using

        ' As the balancing allowance report (all items) calls it.
        Dim drAllowance As DataRow = db.Query("EXEC Finproc_Rpt_AR_BalancingAllowanceCharges @p0, '3', @p1, '1', 'zzzzzzzzzzzzzzzzzzzz', 1", AssetDatabase.FiscalYear, CStr(AssetDatabase.CompanyID)).
            Select("CAItemCode = 'CA-HPD1'").Single
        Assert.Equal("HPD1", drAllowance("ItemCode"))
        Assert.Equal("Source HPD1", drAllowance("BizSource"))
        Assert.Equal(9300D, CDec(drAllowance("BalancingAllowance")))

        ' As the qualifying / non-qualifying summary calls it, by item, for the item's business source.
        Dim drQualifying As DataRow = db.Query("EXEC Finproc_Rpt_AR_QualifyingSummary_V2 @p0, '3', @p1, '2', 1, @p2, '9999999999', '9999999999', '9999999999'",
                                                AssetDatabase.FiscalYear, CStr(AssetDatabase.CompanyID), CStr(intSource)).Select("DataType = 'QUALIFYING'").Single
        Assert.Equal(30000D, CDec(drQualifying("CostDisposal")))
        Assert.Equal(0D, CDec(drQualifying("CostCF")))

        ' The deferred-tax movement of the item's business source: its net carrying amount at the period's end.
        Dim drCarrying As DataRow = db.Query("EXEC Finproc_Rpt_AR_ScheduleP1 @p0, '3', @p1, @p2, 1", AssetDatabase.FiscalYear, CStr(AssetDatabase.CompanyID), intSource).Select("Seq = 1").Single
        Assert.Equal(0D, CDec(drCarrying("ClosingDifference")))
    End Sub

    ''' <summary>
    ''' The computation of chargeable income counts the balancing allowance once: in the capital allowances utilised, where
    ''' the utilisation screen pools it. Profit 200,000 in period 3; the utilisation screen utilises the 9,300; statutory
    ''' and chargeable income 200,000 - 9,300 = 190,700 (not 181,400 with the allowance deducted again).
    ''' </summary>
    <Fact>
    Public Sub ComputationCountsTheBalancingAllowanceOnceInTheAllowancesUtilised()
        Dim intCA As Integer
        Dim intSource As Integer = DisposedItem("BAL1", intCA)
        EnterProfit("3", intSource, "200000")
        Using scr As Screen = OpenUtilisation("3", intSource)
            scr.Press("btnRefresh_Click")
            Assert.Equal(9300D, scr.Amount("txtCurrentCAUtilised"))
            scr.Press("tlbBsForm_ToolBarbtnSaveNNew_Click")
            Assert.True(scr.Messages.Count = 0, String.Join(" | ", scr.Messages))
        End Using
        Dim dtComputation As DataTable = db.Query("EXEC Finproc_Rpt_AR_ComputationIncome @p0, '3', @p1, @p2, 1", AssetDatabase.FiscalYear, CStr(AssetDatabase.CompanyID), intSource)
        Dim fnTotal = Function(sDescription As String) CDec(dtComputation.Select("Description = '" & sDescription & "'").Single()("Total"))
        Assert.Equal(190700D, fnTotal("Statutory income"))
        Assert.Equal(190700D, fnTotal("Chargeable income"))
    End Sub

    ''' <summary>
    ''' With the AR profile's "claim IA for item disposed" off, the item disposed of in the year gets no initial
    ''' allowance (it was 20% x 30,000 = 6,000, given back in the tax written-down value of its disposal): the schedule
    ''' of capital allowances and the utilisation screen show IA 0, and its residual 30,000 is all disposed of.
    ''' </summary>
    <Fact>
    Public Sub NoInitialAllowanceOnAnItemDisposedOfInTheYearWhenTheProfileDoesNotClaimIt()
        Dim intCA As Integer
        Dim intSource As Integer = DisposedItem("HPD2", intCA)
        ' As the schedule of capital allowances calls it, for the item's business source.
        Dim drSchedule As DataRow = db.Query("EXEC Finproc_Rpt_AR_ScheduleCapitalAllowances_V2 @p0, '3', @p1, NULL, @p2, '9999999999', '9999999999', '9999999999'",
                                              AssetDatabase.FiscalYear, CStr(AssetDatabase.CompanyID), CStr(intSource)).Rows.Cast(Of DataRow).Single
        Assert.Equal("CA-HPD2", drSchedule("CAItemCode"))
        Assert.Equal(0D, CDec(drSchedule("InitialAllowance")))
        Assert.Equal(30000D, CDec(drSchedule("REDisposal")))
        Using scr As Screen = OpenUtilisation("3", intSource)
            Assert.Equal(0D, scr.Amount("txtIA"))
        End Using
    End Sub

    ''' <summary>
    ''' With the AR profile's "claim IA for item disposed" on, the IA of the disposal's own period is kept:
    '''   IA 20% x 30,000 = 6,000; tax written-down value (Retrieve All) 30,000 - 6,000 = 24,000 (no AA in the period
    '''   of disposal); balancing allowance 24,000 - 20,000 = 4,000; utilisation 4,000 + IA 6,000 = 10,000.
    ''' </summary>
    <Fact>
    Public Sub DisposalKeepingTheInitialAllowanceRetrievesTheValueAfterIt()
        db.Execute("UPDATE M_AR_Profile SET ClaimIADispose = 1 WHERE CompanyID = @p0", AssetDatabase.CompanyID)
        Try
            Dim intCA As Integer
            Dim intSource As Integer = DisposedItem("HPD3", intCA, "7", "7", 24000D)
            Using scr As Screen = OpenUtilisation("7", intSource)
                Assert.Equal(4000D, scr.Amount("txtNetBalancing"))
                Assert.Equal(6000D, scr.Amount("txtIA"))
                Assert.Equal(10000D, scr.Amount("txtSubTotal"))
            End Using
        Finally
            db.Execute("UPDATE M_AR_Profile SET ClaimIADispose = 0 WHERE CompanyID = @p0", AssetDatabase.CompanyID)
        End Try
    End Sub

    ''' <summary>
    ''' Compute Depreciation charges nothing on the cost disposed of (company profile's DepDisposal off): the item's
    ''' cost carried forward in period 8 is 30,000 - 30,000 = 0, charge 0, where 30,000 x 20% / 12 = 500 was expected
    ''' before; the error tracking of period 8 (as its screen calls it, "monthly") does not list the item.
    ''' </summary>
    <Fact>
    Public Sub DepreciationErrorTrackingExpectsNothingOnTheCostDisposedOf()
        Dim intCA As Integer
        DisposedItem("HPD4", intCA, "8", "8", 30000D)
        Dim lstMessages As List(Of String) = ComputeDepreciation("8")
        Assert.True(lstMessages.Any(Function(s) s.Contains("has been computed")), String.Join(" | ", lstMessages))
        Dim dtReport As DataTable = db.Query("EXEC Finproc_Rpt_AR_DepnETReport @p0, @p1, '8', 0", CStr(AssetDatabase.CompanyID), AssetDatabase.FiscalYear)
        Assert.Empty(dtReport.Select("ItemCode = 'HPD4'"))
    End Sub
End Class
