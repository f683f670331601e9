Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The entries the reports are checked against (company 1, years 2025 and 2026, monthly periods):
''' - Lorry (asset A001, CA item C001, owned, depreciation 10%): bought December 2025 for 100,000 (qualifying
'''   and residual expenditure 100,000; depreciation 10,000 in 2025 and 10,000 in December 2026); sold December
'''   2026 for 70,000 at a tax written down value of 60,000 (100,000 less 2025's allowances 20,000 + 20,000).
''' - Van (asset A002, CA item C002, finance lease, depreciation 20%): bought June 2026 for 50,000, depreciation
'''   5,000; lease principal 40,000 taken up in June, 8,000 repaid (interest 1,200) in December.
''' - December 2026: profit before tax 200,000, non-deductible expenses 5,000, non-business income 3,000 (its
'''   closing balance entered as 3,500), capital allowances utilised 20,000, tax paid 30,000; 2,000 of capital
'''   allowances transferred from Trading to a second business source, Manufacturing.
''' </summary>
Public Class EntriesFixture
    Inherits ReportDatabase

    Public Sub New()
        Dim iLorry As Integer = Insert("INSERT INTO M_AR_AssetItem (CompanyID, Fin_AR_SubCategory_Code, Code, Description, Fin_AR_BizSource_Code, DepreciationRatePercentage, TypeOfFinancingCode) VALUES (@p0, 1, 'A001', 'Lorry', 1, 10, 'FINTYPE2')", CompanyID)
        Dim iVan As Integer = Insert("INSERT INTO M_AR_AssetItem (CompanyID, Fin_AR_SubCategory_Code, Code, Description, Fin_AR_BizSource_Code, DepreciationRatePercentage, TypeOfFinancingCode) VALUES (@p0, 1, 'A002', 'Van', 1, 20, 'FINTYPE3')", CompanyID)
        Dim iCALorry As Integer = Insert("INSERT INTO M_AR_CAItem (CompanyID, Code, Description, Fin_AR_Item_Code, Fin_Class_Code) VALUES (@p0, 'C001', 'Lorry', @p1, 1)", CompanyID, iLorry)
        Dim iCAVan As Integer = Insert("INSERT INTO M_AR_CAItem (CompanyID, Code, Description, Fin_AR_Item_Code, Fin_Class_Code) VALUES (@p0, 'C002', 'Van', @p1, 1)", CompanyID, iVan)

        AssetEntry(iLorry, "2025", "12", 100000, 10000)
        AssetEntry(iVan, "2026", "6", 50000, 5000)
        AssetEntry(iLorry, "2026", "12", 0, 10000)
        CAEntry(iCALorry, "2025", "12", 100000)
        CAEntry(iCAVan, "2026", "6", 50000)

        ' The disposal screen saves a disposal of a CA item with the asset item code 0.
        Dim iDisposal As Integer = Insert("INSERT INTO Trx_AR_Disposal_Main (CompanyID, FiscalYear, FiscalMonth, Fin_AR_Item_Code, Fin_AR_CAItem_Code, Remarks, Clawback) VALUES (@p0, '2026', '12', 0, @p1, 'Sold', 0)", CompanyID, iCALorry)
        Execute("INSERT INTO Trx_AR_Disposal_Detail (Fin_AR_Disposal_Code, DataType, DisposalProceed, Cost, AccumulatedDepreciation, TWDV, NotionAllowance, FLCreditor) VALUES (@p0, 'QUALIFYING', 70000, 100000, 20000, 60000, 0, 0), (@p0, 'NONQUALIFYING', 0, 0, 0, 0, 0, 0)", iDisposal)

        Dim iLease As Integer = Insert("INSERT INTO Trx_AR_FLEntry_Main (CompanyID, FiscalYear, FiscalMonth, Fin_AR_Item_Code) VALUES (@p0, '2026', '6', @p1)", CompanyID, iVan)
        Execute("INSERT INTO Trx_AR_FLEntry_Detail (Fin_AR_FLEntry_Code, DataType, CodeType, HistoricalAdjustment, Addition) VALUES (@p0, 'QUALIFYING', 'PRINCIPAL', 0, 40000), (@p0, 'QUALIFYING', 'INTERESTSUSPEND', 0, 6000)", iLease)
        Dim iPayment As Integer = Insert("INSERT INTO Trx_AR_FLPayment_Entry_Main (CompanyID, FiscalYear, FiscalMonth, Fin_AR_Item_Code, TypeofPayment) VALUES (@p0, '2026', '12', @p1, 'MONTHLY')", CompanyID, iVan)
        Execute("INSERT INTO Trx_AR_FLPayment_Entry_Detail (Fin_AR_FLPaymentEntry_Code, DataType, Principle, Interest) VALUES (@p0, 'QUALIFYING', 8000, 1200)", iPayment)

        Execute("INSERT INTO Trx_AR_PLBeforeTax (CompanyID, FiscalYear, FiscalMonth, Fin_AR_BizSource_Code, Fin_AR_Location_Code, Fin_AR_Department_Code, Amount) VALUES (@p0, '2026', '12', 1, 1, 1, 200000)", CompanyID)
        Execute("INSERT INTO Trx_AR_NonDeductableExpensesPD (CompanyID, FiscalYear, FiscalMonth, Fin_AR_AccCode, Fin_AR_BizSource_Code, Fin_AR_Location_Code, Fin_AR_Department_Code, Amount, OffSetAmt) VALUES (@p0, '2026', '12', 1, 1, 1, 1, 5000, 0)", CompanyID)
        Execute("INSERT INTO Trx_AR_NonBusinessIncome (CompanyID, FiscalYear, FiscalMonth, Fin_AR_AccCode, Fin_AR_BizSource_Code, Fin_AR_Location_Code, Fin_AR_Department_Code, HistoricalAdjustment, IncomeCurrentYear, ClosingBalance) VALUES (@p0, '2026', '12', 1, 1, 1, 1, 0, 3000, 3500)", CompanyID)
        Execute("INSERT INTO Trx_AR_UtilisationCA (CompanyID, FiscalYear, FiscalMonth, Fin_AR_BizSource_Code, HistoricalAdjustment, NetBalancingAllowance, InitialAllowance, AnnualAllowance, CapitalAllowanceForfeithed, CapitalAllowanceUtilised, IBAUtilised) VALUES (@p0, '2026', '12', 1, 0, 0, 10000, 10000, 0, 20000, 0)", CompanyID)
        ' The audit trail: the lorry's entry saved by ADMIN, and ADMIN opening the company.
        ProgramGlobal("gLoginName") = "ADMIN"
        FinDefTax.clsExtended.gf_AuditTrialInsert("Trx_AR_Entry", "", "", "", "", "", "A001", "Lorry", "", "", "2026", "12", "", "Insert", False)
        Execute("INSERT INTO Sys_AuditTrial_GroupFile (CompanyID, CompanyName, UserName, Remarks, Action, TrxDate) VALUES (@p0, 'ABC Sdn Bhd', 'ADMIN', '', 'Open', GETDATE())", CompanyID)
        Dim iManufacturing As Integer = Insert("INSERT INTO M_AR_BizSource (CompanyID, Code, Description, IsSystem) VALUES (@p0, 'MFG', 'Manufacturing', 0)", CompanyID)
        Execute("INSERT INTO Trx_AR_TransferCA (CompanyID, FiscalYear, FiscalMonth, Fin_AR_From_BizSource_Code, Fin_AR_To_BizSource_Code, Amount, Remarks) VALUES (@p0, '2026', '12', 1, @p1, 2000, 'Group')", CompanyID, iManufacturing)
        Execute("INSERT INTO Trx_AR_PaymentCurrentTax (CompanyID, FiscalYear, FiscalMonth, Fin_AR_BizSource_Code, Remark, Amount) VALUES (@p0, '2026', '12', 1, 'Instalments', 30000)", CompanyID)
    End Sub

    ''' <summary>A capital allowance entry as the CA entry screen writes it: expenditure and residual, both the cost.</summary>
    Private Sub CAEntry(ByVal iCAItem As Integer, ByVal sYear As String, ByVal sMonth As String, ByVal dCost As Decimal)
        Dim iEntry As Integer = Insert("INSERT INTO Trx_AR_CAEntry_Main (CompanyID, FiscalYear, FiscalMonth, Fin_AR_CAItem_Code) VALUES (@p0, @p1, @p2, @p3)", CompanyID, sYear, sMonth, iCAItem)
        Execute("INSERT INTO Trx_AR_CAEntry_Detail (Fin_AR_CAEntry_Code, DataType, HistoricalAdjustment, Addition, AdjImpairment, YearEndAmt) VALUES (@p0, 'QUALIFYING', 0, @p1, 0, 0), (@p0, 'NONQUALIFYING', 0, @p1, 0, 0)",
                iEntry, dCost)
    End Sub
End Class

Public Class ARReportTests
    Implements IClassFixture(Of EntriesFixture)

    Private ReadOnly dbReport As EntriesFixture

    Public Sub New(ByVal dbFixture As EntriesFixture)
        dbReport = dbFixture
    End Sub

    ''' <summary>Opens a report screen by its name as the menu does, chooses the period and presses Process.</summary>
    Private Shared Function RunReport(ByVal sScreen As String, ByVal sPeriod As String, ByRef lstMessages As List(Of String)) As DataTable
        Dim frmScreen As Form = CType(Activator.CreateInstance(GetType(FinDefTax.clsLogin).Assembly.GetType("FinDefTax." & sScreen)), Form)
        Using rsScreen As New ReportScreen(frmScreen)
            If frmScreen.Controls.Find("cboPeriod", True).Length > 0 Then rsScreen.Pick("cboPeriod", sPeriod, "FiscalMonth")
            Dim dtReport As DataTable = rsScreen.Process()
            lstMessages = rsScreen.Messages
            Return dtReport
        End Using
    End Function

    Private Shared Function RunReport(ByVal sScreen As String) As DataTable
        Dim lstMessages As List(Of String) = Nothing
        Dim dtReport As DataTable = RunReport(sScreen, "12", lstMessages)
        Assert.True(lstMessages.Count = 0, String.Join(" | ", lstMessages))
        Assert.NotNull(dtReport)
        Return dtReport
    End Function

    Private Shared Function Row(ByVal dtReport As DataTable, ByVal sColumn As String, ByVal sValue As String) As DataRow
        Return dtReport.Select(sColumn & " = '" & sValue & "'").Single
    End Function

    Private Shared Function Line(ByVal dtReport As DataTable, ByVal sDescription As String, Optional ByVal sColumn As String = "Amount") As Decimal
        Return CDec(Row(dtReport, "Description", sDescription)(sColumn))
    End Function

    <Fact>
    Public Sub CapitalAllowanceScheduleFromItsScreen()
        Using rsSchedule As New ReportScreen(New FinDefTax.Rpt_AR_CapitalAllowance)
            rsSchedule.Pick("cboPeriod", "12", "FiscalMonth")
            Dim dtSchedule As DataTable = rsSchedule.Process()
            Assert.True(rsSchedule.Messages.Count = 0, String.Join(" | ", rsSchedule.Messages))
            Assert.Equal("Reports " & rsSchedule.Form.Text, rsSchedule.ReportWindow.Text)

            ' The lorry: 100,000 brought forward, 60,000 residual after 2025's allowances, all disposed of.
            Dim drLorry As DataRow = Row(dtSchedule, "CAItemCode", "C001")
            Assert.Equal(100000D, CDec(drLorry("QEBF")))
            Assert.Equal(100000D, CDec(drLorry("QEDisposal")))
            Assert.Equal(60000D, CDec(drLorry("REBF")))
            Assert.Equal(0D, CDec(drLorry("TotalAllowance")))
            Assert.Equal(0D, CDec(drLorry("RECF")))
            ' The van: initial allowance 20% of 50,000, annual allowance 20% of 50,000, 30,000 carried forward.
            Dim drVan As DataRow = Row(dtSchedule, "CAItemCode", "C002")
            Assert.Equal(10000D, CDec(drVan("InitialAllowance")))
            Assert.Equal(10000D, CDec(drVan("AnnualAllowance")))
            Assert.Equal(30000D, CDec(drVan("RECF")))
        End Using
    End Sub

    <Fact>
    Public Sub SaleAboveTheWrittenDownValueGivesABalancingCharge()
        Dim drLorry As DataRow = RunReport("Rpt_AR_BalancingAllowanceCharges").Rows.Cast(Of DataRow).Single
        Assert.Equal("A001", drLorry("ItemCode"))
        Assert.Equal(10000D, CDec(drLorry("BalancingCharge")))
        Assert.Equal(0D, CDec(drLorry("BalancingAllowance")))
    End Sub

    <Fact>
    Public Sub ChargeableIncomeAndTheTaxOnIt()
        Dim dtComputation As DataTable = RunReport("Rpt_AR_ChargeableIncome")
        ' 200,000 + depreciation 15,000 + non-deductible 5,000 - non-business income 3,000
        Assert.Equal(217000D, Line(dtComputation, "Adjusted income / (loss)", "Total"))
        ' - capital allowances utilised 20,000 (a balancing charge counts only in what the utilisation screen utilises)
        Assert.Equal(197000D, Line(dtComputation, "Statutory income", "Total"))
        ' + non-business income as its screen takes it: 3,000 earned less the 3,500 receivable at the end, -500; tax
        ' at 20% (all within the first band)
        Assert.Equal(196500D, Line(dtComputation, "Chargeable income", "Total"))
        Assert.Equal(39300D, Line(dtComputation, "Tax charge for the year", "Total"))

        ' The liability: 2025's charge brought forward (its depreciation 10,000 added back, no allowance utilised, at
        ' 20%: 2,000), the year's charge less the 30,000 paid.
        Assert.Equal(11300D, Line(RunReport("Rpt_AR_CurrentTaxationLiabilities"), "Balance at end of the period: liabilities / (assets)"))
    End Sub

    <Fact>
    Public Sub DeferredTaxOnTheTemporaryDifferenceAndTheTaxExpense()
        Dim dtMovement As DataTable = RunReport("Rpt_AR_DeferredTaxationSum")
        ' Brought forward: the lorry's net carrying amount 90,000 less its residual 60,000, at 24%: 7,200. At the
        ' end: the van's 45,000 less its residual 30,000, at 24%: 3,600.
        Dim drNetCarrying As DataRow = Row(dtMovement, "Seq", "1")
        Dim drResidual As DataRow = Row(dtMovement, "Seq", "2")
        Assert.Equal(90000D, CDec(drNetCarrying("OpeningDifference")))
        Assert.Equal(45000D, CDec(drNetCarrying("ClosingDifference")))
        Assert.Equal(-60000D, CDec(drResidual("OpeningDifference")))
        Assert.Equal(-30000D, CDec(drResidual("ClosingDifference")))
        Assert.Equal(-3600D, dtMovement.Rows.Cast(Of DataRow).Sum(Function(dr) CDec(dr("Movement"))))

        ' Tax expense: current tax 39,300 less the deferred tax released, 3,600; tax at 24% on the profit 48,000.
        Dim dtReconciliation As DataTable = RunReport("Rpt_AR_Schedule0")
        Assert.Equal(48000D, Line(dtReconciliation, "Tax at the statutory rate"))
        Assert.Equal(1200D, Line(dtReconciliation, "Tax effect of expenses not deductible"))
        Assert.Equal(35700D, Line(dtReconciliation, "Tax expense"))
    End Sub

    <Fact>
    Public Sub FinanceLeaseCreditorOwed()
        Dim drVan As DataRow = RunReport("Rpt_AR_FinanceLeaseCreditor").Rows.Cast(Of DataRow).Single
        Assert.Equal(40000D, CDec(drVan("Addition")))
        Assert.Equal(8000D, CDec(drVan("PrincipalPaid")))
        Assert.Equal(32000D, CDec(drVan("BalanceCF")))
        Assert.Equal(1200D, CDec(drVan("InterestPaid")))
    End Sub

    <Fact>
    Public Sub ErrorTrackingListsTheEntriesThatDisagree()
        ' The van's 5,000 against 20% of 50,000 for the year; the lorry's 10,000 against 10% of its cost 100,000 for
        ' January to November, none for December, the period of its disposal (as Compute Depreciation charges it):
        ' 100,000 x 10% x 11 / 12 = 9,166.67.
        Dim dtReport As DataTable = RunReport("Rpt_AR_DepnETReport")
        Assert.Equal(833.33D, CDec(Row(dtReport, "ItemCode", "A001")("Difference")))
        Dim drVan As DataRow = Row(dtReport, "ItemCode", "A002")
        Assert.Equal(10000D, CDec(drVan("DepreciationExpected")))
        Assert.Equal(-5000D, CDec(drVan("Difference")))

        ' The non-business income closing at 3,500 after 3,000 of income.
        Assert.Equal(500D, CDec(RunReport("Rpt_AR_NonBizIncET").Rows.Cast(Of DataRow).Single()("Difference")))
    End Sub

    <Fact>
    Public Sub PeriodWithoutEntries()
        ' March 2026: nothing entered yet this year.
        Dim lstMessages As List(Of String) = Nothing
        Assert.Null(RunReport("Rpt_AR_NonBizIncET", "3", lstMessages))
        Assert.Equal({"There are no records for this period."}, lstMessages)

        Dim dtComputation As DataTable = RunReport("Rpt_AR_ChargeableIncome", "3", lstMessages)
        Assert.Empty(lstMessages)
        Assert.Equal(0D, Line(dtComputation, "Chargeable income", "Total"))
        Assert.Equal(0D, Line(dtComputation, "Tax charge for the year", "Total"))
    End Sub

    ''' <summary>A report screen closed at once: its Close starts the progress window too, and the screen stops it.</summary>
    <Fact>
    Public Sub ReportScreenClosedAtOnceLeavesNoProgressWindowSpinning()
        For iTry As Integer = 1 To 3
            Using rsScreen As New ReportScreen(New FinDefTax.Rpt_JStatutoryIncET)
                CType(rsScreen.Form.GetType.GetProperty("CloseStripButton", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(rsScreen.Form), ToolStripItem).PerformClick()
            End Using
            Dim dtEnd As Date = Now.AddMilliseconds(500)
            Do While Now < dtEnd
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            Loop
            Assert.Empty(Application.OpenForms.OfType(Of FinDefTax.Animated).Where(Function(f) f.Visible))
        Next
    End Sub

    ''' <summary>The other report screens: each opens, runs its procedure and shows its report, or says there is nothing to list.</summary>
    <Theory>
    <InlineData("Rpt_AR_AdditionAdjET", 0)>
    <InlineData("Rpt_AR_TaxationSummary", 6)>
    <InlineData("Rpt_AR_EquityMovement", 0)>
    <InlineData("Rpt_AR_EquityMovementDetailsSummary", 6)>
    <InlineData("Rpt_AR_QualifyingAndNon", 2)>
    <InlineData("Rpt_AR_TransferCA", 1)>
    <InlineData("Rpt_AR_FLDispET", -1)>
    <InlineData("Rpt_AR_JStatutoryIncET", -1)>
    <InlineData("Rpt_AR_J2StatutoryIncET", -1)>
    <InlineData("Rpt_AR_QualiNetCarryingET", -1)>
    <InlineData("Rpt_Reports_AuditTrial", 1)>
    <InlineData("Rpt_Reports_AuditTrial_GroupFile", 1)>
    Public Sub ReportScreenRuns(ByVal sScreen As String, ByVal iRows As Integer)
        Dim lstMessages As List(Of String) = Nothing
        Dim dtReport As DataTable = RunReport(sScreen, "12", lstMessages)
        If iRows < 0 Then
            Assert.Null(dtReport)
            Assert.Equal({"There are no records for this period."}, lstMessages)
        Else
            Assert.True(lstMessages.Count = 0, "[" & String.Join(" | ", lstMessages) & "]")
            Assert.Equal(iRows, dtReport.Rows.Count)
        End If
    End Sub
End Class
