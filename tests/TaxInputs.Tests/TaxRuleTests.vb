Imports Xunit

''' <summary>
''' The figures the screens compute from what was entered on the others: allowances and losses used
''' only as far as there is income for them, the current tax provision with the under/over provision
''' and payments entered, and the exempt share of pioneer income. The screens reckon income for the year to
''' the period, so each test keeps to its own: business source 2 in periods 4 to 6; business source 1 and the
''' system source Combine (3) in period 1; business sources of their own; business source 2 in a year of its own, 2027.
''' </summary>
Public Class TaxRuleTests
    Implements IClassFixture(Of TaxDatabaseFixture)

    Private ReadOnly db As TaxDatabase

    Public Sub New(ByVal fx As TaxDatabaseFixture)
        db = fx.Database
    End Sub

    ''' <summary>Profit before tax of a period of a business source (2 unless given), as its screen saves it.</summary>
    Private Sub EnterProfit(ByVal sPeriod As String, ByVal sAmount As String, Optional ByVal sBizSource As String = "2")
        Using scr As New Screen(New FinDefTax.Trx_AR_PLBeforeTax)
            Choose(scr, sPeriod, sBizSource, Nothing, True)
            Fill(scr, "txtPL", sAmount)
            SaveNew(scr)
            Assert.Empty(scr.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub IndustrialAdjustmentAllowance_UtilisedIsLimitedByTheStatutoryIncomeAndByTheAllowanceAvailable()
        ' Period 4: an allowance of 5,000 and none used. Period 5: income 1,000, so 1,000 is used.
        Using scr As New Screen(New FinDefTax.Trx_AR_IndustrialAdjustmentAllowance)
            Choose(scr, "4", "2")
            Fill(scr, "txtCurrent", "5000", "txtUtilised", "0")
            SaveNew(scr)
        End Using
        EnterProfit("5", "1000")
        EnterProfit("6", "9000")
        Using scr As New Screen(New FinDefTax.Trx_AR_IndustrialAdjustmentAllowance)
            Choose(scr, "5", "2")
            Assert.Equal(1000D, scr.Amount("txtNetAdjIncome"))
            Assert.Equal(5000D, scr.Amount("txtBFCurrent"))
            Assert.Equal(1000D, scr.Amount("txtUtilised"))
            Assert.Equal(4000D, scr.Amount("txtBalanceCF"))
            SaveNew(scr)

            ' Period 6: income 10,000 for the year to date, 1,000 of it used in period 5; of the 9,000 left only the
            ' 4,000 left of the allowance can be used.
            Choose(scr, "6", "2")
            Assert.Equal(10000D, scr.Amount("txtNetAdjIncome"))
            Assert.Equal(4000D, scr.Amount("txtUtilised"))
            Assert.Equal(0D, scr.Amount("txtBalanceCF"))
        End Using
    End Sub

    <Fact>
    Public Sub BusinessLoss_SetOffIsLimitedByTheAggregateIncome()
        ' Losses of 10,000 brought in at period 7, income of 4,000 in period 8.
        Dim sSource As String = CStr(db.AddSource(TaxDatabase.CompanyID, "LSS", "Losses"))
        Using scr As New Screen(New FinDefTax.Trx_AR_BusinessLoss)
            Choose(scr, "7", sSource)
            Fill(scr, "txtHistAdj", "10000", "txtForfeited", "0")
            SaveNew(scr)
        End Using
        EnterProfit("8", "4000", sSource)
        Using scr As New Screen(New FinDefTax.Trx_AR_BusinessLoss)
            Choose(scr, "8", sSource)
            Assert.Equal(10000D, scr.Amount("txtBF"))
            Assert.Equal(10000D, scr.Amount("txtAggregateLoss"))
            Assert.Equal(-4000D, scr.Amount("txtChargeableIncome"))
            Assert.Equal(6000D, scr.Amount("txtBalCF"))
        End Using
        ' With more income than losses, all the losses are used and nothing is carried forward.
        EnterProfit("7", "25000", sSource)
        Using scr As New Screen(New FinDefTax.Trx_AR_BusinessLoss)
            Choose(scr, "7", sSource)
            Assert.Equal(-10000D, scr.Amount("txtChargeableIncome"))
            Assert.Equal(0D, scr.Amount("txtBalCF"))
            ' Period 8 sets off for the year to date, as the computation of chargeable income does: the same 10,000.
            Choose(scr, "8", sSource)
            Assert.Equal(-10000D, scr.Amount("txtChargeableIncome"))
            Assert.Equal(0D, scr.Amount("txtBalCF"))
        End Using
    End Sub

    <Fact>
    Public Sub CurrentTax_ProvisionUnderOverProvisionAndPaymentsMakeTheBalance()
        ' Period 9 of a business source of its own (the provision is the year to date's tax charge less the
        ' earlier periods'): profit 600,000 taxed 20% on the first 500,000 and 25% above; 3,000 under provided; 50,000 paid.
        Dim sSource As String = CStr(db.AddSource(TaxDatabase.CompanyID, "SER", "Services"))
        EnterProfit("9", "600000", sSource)
        Using scr As New Screen(New FinDefTax.Trx_AR_UnderOverProvCurrentTax)
            Choose(scr, "9", sSource)
            Fill(scr, "txtAmount", "3000", "txtRemarks", "prior year assessment")
            SaveNew(scr)
        End Using
        Using scr As New Screen(New FinDefTax.Trx_AR_PaymentCurrentTax)
            Choose(scr, "9", sSource)
            Fill(scr, "txtAmount", "50000", "txtRemarks", "instalments")
            SaveNew(scr)
        End Using
        Using scr As New Screen(New FinDefTax.Trx_AR_CurrentTax_LiabilitiesAsset_Open)
            Choose(scr, "9", sSource)
            Fill(scr, "txtHistAdj", "1000")
            Assert.Equal(125000D, scr.Amount("txtCurrentYrProvision"))
            Assert.Equal(3000D, scr.Amount("txtUnderProvision"))
            Assert.Equal(-50000D, scr.Amount("txtPaymentRecovery"))
            ' Brought forward: nothing entered for earlier periods of the source.
            Dim decBF As Decimal = scr.Amount("txtBF")
            Assert.Equal(decBF + 1000D + 125000D + 3000D - 50000D, scr.Amount("txtBalCF"))
            SaveNew(scr)
            ' Period 10 brings forward period 9's balance carried forward.
            Choose(scr, "10", sSource)
            Assert.Equal(decBF + 1000D + 125000D + 3000D - 50000D, scr.Amount("txtBF"))
            Assert.Equal(0D, scr.Amount("txtCurrentYrProvision"))
        End Using
    End Sub

    <Fact>
    Public Sub ExemptedPioneerIncome_IsTheExemptShareOfTheAdjustedIncomeAndALossGoesToThePioneerLosses()
        Dim sSource As String = CStr(db.AddSource(TaxDatabase.CompanyID, "PIO", "Pioneer"))
        db.Execute("UPDATE M_AR_BizSource SET PioneerStatus = 1 WHERE Code = 'PIO'")
        EnterProfit("11", "-40000", sSource)
        EnterProfit("12", "250000", sSource)
        Using scr As New Screen(New FinDefTax.Trx_AR_ExemPioneerIn)
            ' A loss leaves nothing to exempt.
            Choose(scr, "11", sSource)
            Assert.Equal(0D, scr.Amount("txtAdjustedIncome"))
            Assert.Equal(0D, scr.Amount("txtStatutoryPioneerIncome"))

            ' Period 12: the year to date, -40,000 + 250,000 = 210,000; 70% of it exempt; 20,000 of pioneer losses used.
            Choose(scr, "12", sSource)
            Fill(scr, "txtPercentageExempted", "70")
            Assert.Equal(210000D, scr.Amount("txtAdjustedIncome"))
            Assert.Equal(147000D, scr.Amount("txtStatutoryPioneerIncome"))
            scr.TypeKeys("txtUtilisationPioneerTotal", "-20000")
            Assert.Equal(127000D, scr.Amount("txtExemptedPioneerIncome"))
            SaveNew(scr)
            Assert.Empty(scr.Messages)
        End Using
        ' Period 11's loss is its pioneer loss; 30,000 of pioneer losses brought in there come forward to period 12,
        ' where the year's income has taken up the loss, and 20,000 of them are used.
        Using scr As New Screen(New FinDefTax.Trx_AR_PioneerLoss)
            Choose(scr, "11", sSource)
            Assert.Equal(40000D, scr.Amount("txtAdjustedLoss"))
            scr.TypeKeys("txtHistoricalAdjustment", "30000")
            SaveNew(scr)
            Assert.Empty(scr.Messages)
            Choose(scr, "12", sSource)
            Assert.Equal(0D, scr.Amount("txtAdjustedLoss"))
            Assert.Equal(30000D, scr.Amount("txtBalanceBF"))
            Assert.Equal(-20000D, scr.Amount("txtOffsetPioneer"))
            Assert.Equal(10000D, scr.Amount("txtBalanceCF"))
        End Using
    End Sub

    <Fact>
    Public Sub ComputationOfChargeableIncomeAndCurrentTax_TakeTheLossesAndTheNonBusinessIncomeAsTheirScreensShowThem()
        ' Period 1: losses of 300,000 brought in, 20,000 of them forfeited (the Business Losses screen stands on
        ' Combine); profit 500,000 of business source 1; non-business income 40,000, 5,000 of it still receivable.
        Using scr As New Screen(New FinDefTax.Trx_AR_BusinessLoss)
            Choose(scr, "1", "3")
            Fill(scr, "txtHistAdj", "300000", "txtForfeited", "20000")
            Assert.Equal(280000D, scr.Amount("txtTotal"))
            SaveNew(scr)
        End Using
        EnterProfit("1", "500000", "1")
        Using scr As New Screen(New FinDefTax.Trx_AR_NonBusinessIncome)
            Choose(scr, "1", "1", AccountNonBusinessIncome, True)
            Fill(scr, "txtCurrent", "40000", "txtClosingBalance", "5000")
            Assert.Equal(35000D, scr.Amount("txtTaxable"))
            SaveNew(scr)
            Assert.Empty(scr.Messages)
        End Using

        ' The report for period 1, all business sources, with the parameters its screen passes.
        Dim dtComputation As DataTable = FinDefTax.clsConnection.gf_ExecuteStoredProcedureDataSet(Data.CommandType.StoredProcedure, "Finproc_Rpt_AR_ComputationIncome",
            New SqlClient.SqlParameter("@sYear", TaxDatabase.FiscalYear), New SqlClient.SqlParameter("@sPeriod", "1"), New SqlClient.SqlParameter("@sCompanyID", CStr(TaxDatabase.CompanyID)),
            New SqlClient.SqlParameter("@Fin_AR_BizSource_Code", 0), New SqlClient.SqlParameter("@bReturnResult", True)).Tables(0)
        Dim fnLine = Function(sDescription As String, sColumn As String) CDec(dtComputation.Select("Description = '" & sDescription & "'").Single()(sColumn))
        ' Statutory income: 500,000 less the non-business income in it, 40,000.
        Assert.Equal(460000D, fnLine("Statutory income", "Total"))
        ' The 280,000 left after the forfeiture, all set off (the aggregate income, 460,000 + 40,000, is larger).
        Assert.Equal(-280000D, fnLine("Less: Business losses utilised", "Amount"))
        ' The Business Losses screen on Combine takes every source's income, and sets off the same 280,000.
        Using scr As New Screen(New FinDefTax.Trx_AR_BusinessLoss)
            Choose(scr, "1", "3")
            Assert.Equal(-280000D, scr.Amount("txtChargeableIncome"))
            Assert.Equal(0D, scr.Amount("txtBalCF"))
        End Using
        ' 40,000 less the 5,000 receivable at the end, as the screen's taxable figure.
        Assert.Equal(35000D, fnLine("Add: Non-business income", "Amount"))
        ' 460,000 - 280,000 + 35,000 = 215,000, taxed at 20%: 43,000.
        Assert.Equal(215000D, fnLine("Chargeable income", "Total"))
        Assert.Equal(43000D, fnLine("Tax charge for the year", "Total"))

        ' The Current Tax Liabilities/(Assets) screen (on Combine, every source) provides that same tax charge, not
        ' 20% of the 500,000 profit; with 20,000 paid in the period and nothing brought forward to the first
        ' period, 43,000 - 20,000 = 23,000 is carried forward.
        Using scr As New Screen(New FinDefTax.Trx_AR_PaymentCurrentTax)
            Choose(scr, "1", "3")
            Fill(scr, "txtAmount", "20000", "txtRemarks", "instalment")
            SaveNew(scr)
        End Using
        Using scr As New Screen(New FinDefTax.Trx_AR_CurrentTax_LiabilitiesAsset_Open)
            Choose(scr, "1", "3")
            Assert.Equal(43000D, scr.Amount("txtCurrentYrProvision"))
            Assert.Equal(-20000D, scr.Amount("txtPaymentRecovery"))
            Assert.Equal(23000D, scr.Amount("txtBalCF"))
        End Using
    End Sub

    <Fact>
    Public Sub ComputationOfChargeableIncome_TheYearsOwnLossIsNettedInTheAdjustedIncomeNotUtilisedAgain()
        ' A year of its own (2027), business source 2: a loss of 30,000 in period 2, a profit of 100,000 in period 3.
        For intMonth As Integer = 1 To 3
            db.Execute("INSERT INTO M_Period (CompanyID, FiscalYear, FiscalMonth, Quater, StartDate, EndDate) VALUES (1, '2027', @p0, '1', @p1, @p2)",
                       CStr(intMonth), New Date(2027, intMonth, 1), New Date(2027, intMonth, 1).AddMonths(1).AddDays(-1))
        Next
        db.Execute("INSERT INTO M_TaxRate (CompanyID, FiscalYear, FromChargeableIncome, ToChargeableIncome, FromTaxRate, AboveChargeableIncome, AboveTaxRate, AverageTaxRate, RA, ITA, IAA) VALUES (1, '2027', 0, 500000, 20, 500000, 25, 24, 0, 0, 0)")
        TaxDatabase.ProgramGlobal("gCurrentYear") = "2027"
        Try
            EnterProfit("2", "-30000")
            EnterProfit("3", "100000")
        Finally
            TaxDatabase.ProgramGlobal("gCurrentYear") = TaxDatabase.FiscalYear
        End Try
        Dim dtComputation As DataTable = FinDefTax.clsConnection.gf_ExecuteStoredProcedureDataSet(Data.CommandType.StoredProcedure, "Finproc_Rpt_AR_ComputationIncome",
            New SqlClient.SqlParameter("@sYear", "2027"), New SqlClient.SqlParameter("@sPeriod", "3"), New SqlClient.SqlParameter("@sCompanyID", CStr(TaxDatabase.CompanyID)),
            New SqlClient.SqlParameter("@Fin_AR_BizSource_Code", 2), New SqlClient.SqlParameter("@bReturnResult", True)).Tables(0)
        Dim fnLine = Function(sDescription As String, sColumn As String) CDec(dtComputation.Select("Description = '" & sDescription & "'").Single()(sColumn))
        ' Year to date: -30,000 + 100,000 = 70,000, period 2's loss already netted in it; no losses come from an
        ' earlier year, so none is utilised: 70,000 chargeable, tax at 20% 14,000 (not 40,000 and 8,000).
        Assert.Equal(70000D, fnLine("Adjusted income / (loss)", "Total"))
        Assert.Equal(0D, fnLine("Less: Business losses utilised", "Amount"))
        Assert.Equal(70000D, fnLine("Chargeable income", "Total"))
        Assert.Equal(14000D, fnLine("Tax charge for the year", "Total"))
    End Sub

    <Fact>
    Public Sub PioneerLoss_AForfeitureIsTypedAndSavedAsANegativeAmount()
        ' Period 1 of business source 1: 8,000 of pioneer losses brought in, 5,000 of them forfeited (typed with its
        ' minus, as the screen asks for it): 3,000 carried forward.
        Using scr As New Screen(New FinDefTax.Trx_AR_PioneerLoss)
            Choose(scr, "1", "1")
            scr.TypeKeys("txtHistoricalAdjustment", "8000")
            scr.TypeKeys("txtPioneerForfeited", "-5000")
            Assert.Equal(3000D, scr.Amount("txtBalanceCF"))
            SaveNew(scr)
            Assert.Empty(scr.Messages)
        End Using
        Assert.Equal(-5000D, CDec(db.Query("SELECT Forfeited FROM Trx_AR_PioneerLoss WHERE Fin_AR_BizSource_Code = 1 AND FiscalMonth = '1'").Rows(0)(0)))
    End Sub
End Class
