Imports Xunit

''' <summary>The database of the tax-input screens, shared by the tests of one class.</summary>
Public Class TaxDatabaseFixture
    Implements IDisposable
    ''' <summary>
    ''' xUnit makes one fixture per test class that asks for it, so each such class works on its own
    ''' freshly built database.
    ''' </summary>
    Public ReadOnly Database As TaxDatabase
    Public Sub New()
        ' This runs before TaxDatabase's constructor, which creates a clsError as a program global
        ' and runs the patch's table steps.
        FinDefTax.clsError.resourcesError.InitializeResources()
        ' Building the database installs tables and procedures and seeds one company. It throws if
        ' any table step fails or shows a message.
        Database = New TaxDatabase
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        Database.Dispose()
    End Sub
End Class

''' <summary>Entry of one period on a screen, as a user makes it: period, business source (and item,
''' location, department where the screen has them), then the amounts, then Save &amp; New.</summary>
Public Module Entry
    ''' <summary>
    ''' These are Fin_AR_AccCode keys, picked by key column, and they follow the order in which
    ''' TaxDatabase inserts the six account codes. For example, the fourth insert,
    ''' ExpendUnrealGainTD, is key "4".
    ''' </summary>
    Public Const AccountNonDeductPD As String = "1", AccountNonBusinessIncome As String = "2", AccountDoubleDeduct As String = "3"
    Public Const AccountExpendUnrealGainTD As String = "4", AccountNonDeductTD As String = "5", AccountDeferredIncomeTD As String = "6"

    ''' <summary>
    ''' The order is period, then item, then source, then location and department. Each Pick runs
    ''' the screen's own reaction, such as loading a saved record, before the next pick. Screens
    ''' without cboItem pass Nothing. Location and department are always key 1.
    ''' </summary>
    Public Sub Choose(ByVal scr As Screen, ByVal sPeriod As String, ByVal sBizSource As String, Optional ByVal sItem As String = Nothing, Optional ByVal blnLocDept As Boolean = False)
        scr.Pick("cboPeriod", sPeriod, "FiscalMonth")
        If sItem IsNot Nothing Then scr.Pick("cboItem", sItem, "Fin_AR_AccCode")
        scr.Pick("cboBizSource", sBizSource, "Fin_AR_BizSource_Code")
        If blnLocDept Then
            scr.Pick("cboLocation", "1", "Fin_AR_Location_Code")
            scr.Pick("cboDepartment", "1", "Fin_AR_Department_Code")
        End If
    End Sub

    ''' <summary>
    ''' The values come in pairs of box name and text, so an odd count throws at i + 1. Text is set
    ''' directly, so the box's key filter is not applied; Screen.TypeKeys is the way to apply it.
    ''' </summary>
    Public Sub Fill(ByVal scr As Screen, ByVal ParamArray sBoxValues() As String)
        For i As Integer = 0 To sBoxValues.Length - 1 Step 2
            scr.Type(sBoxValues(i), sBoxValues(i + 1))
        Next
    End Sub

    ''' <summary>
    ''' Save &amp; New is pressed through its handler's name. The handler is looked up on the form's
    ''' type and then its base types.
    ''' </summary>
    Public Sub SaveNew(ByVal scr As Screen)
        scr.Press("tlbBsForm_ToolBarbtnSaveNNew_Click")
    End Sub

    ''' <summary>Saves two periods of one screen, then chooses the first again and returns the screen with it shown.</summary>
    Public Sub SaveTwoPeriods(ByVal scr As Screen, ByVal sItem As String, ByVal blnLocDept As Boolean, ByVal sFirst() As String, ByVal sSecond() As String)
        ' A screen that shows a message or closes itself while loading fails here, before anything
        ' is entered.
        Assert.True(scr.Messages.Count = 0 AndAlso Not scr.Form.IsDisposed, "on opening: " & String.Join(" | ", scr.Messages))
        Choose(scr, "1", "1", sItem, blnLocDept)
        Fill(scr, sFirst)
        SaveNew(scr)
        ' The second save picks the same source, item, location and department, so the two rows
        ' differ only in period.
        Choose(scr, "2", "1", sItem, blnLocDept)
        Fill(scr, sSecond)
        SaveNew(scr)
        Assert.True(scr.Messages.Count = 0, String.Join(" | ", scr.Messages))
        ' Two summary rows mean both periods were saved as separate records. A second save that
        ' replaced the first would leave one row.
        Assert.Equal(2, scr.SummaryRows)
        ' Period 1 is chosen again so the caller's asserts read back what was saved, not what is
        ' still typed.
        Choose(scr, "1", "1", sItem, blnLocDept)
    End Sub
End Module

''' <summary>
''' Income and expenditure screens (profit before tax, non-deductible expenses, double deductions,
''' non-business income), each saved for two periods and read back through the screen.
''' </summary>
Public Class IncomeExpenditureTests
    Implements IClassFixture(Of TaxDatabaseFixture)

    ''' <summary>
    ''' Shared with every test of this class. The cents theory deletes its own month-9 rows for that
    ''' reason.
    ''' </summary>
    Private ReadOnly db As TaxDatabase

    Public Sub New(ByVal fx As TaxDatabaseFixture)
        db = fx.Database
    End Sub

    <Fact>
    Public Sub PLBeforeTax_SavesTwoPeriodsAndReadsThemBack()
        Using scr As New Screen(New FinDefTax.Trx_AR_PLBeforeTax)
            ' Period 2 saves a loss of -15,000 to check that negative amounts are kept. The
            ' database read below confirms it.
            SaveTwoPeriods(scr, Nothing, True, {"txtPL", "120000"}, {"txtPL", "-15000"})
            Assert.Equal(120000D, scr.Amount("txtPL"))
        End Using
        Assert.Equal(-15000D, CDec(db.Query("SELECT Amount FROM Trx_AR_PLBeforeTax WHERE FiscalMonth = '2'").Rows(0)(0)))
    End Sub

    <Fact>
    Public Sub NonDeductExpensesPD_SavesTwoPeriodsAndReadsThemBack()
        Using scr As New Screen(New FinDefTax.Trx_AR_NonDeductExpensesPD)
            SaveTwoPeriods(scr, AccountNonDeductPD, True, {"txtAmt", "3000"}, {"txtAmt", "4500"})
            Assert.Equal(3000D, scr.Amount("txtAmt"))
        End Using
    End Sub

    <Fact>
    Public Sub DoubleDeductNonTaxPD_SavesTwoPeriodsAndReadsThemBack()
        Using scr As New Screen(New FinDefTax.Trx_AR_DoubleDeductNonTaxPD)
            SaveTwoPeriods(scr, AccountDoubleDeduct, True, {"txtAmt", "800"}, {"txtAmt", "650"})
            Assert.Equal(800D, scr.Amount("txtAmt"))
        End Using
    End Sub

    <Fact>
    Public Sub NonBusinessIncome_SavesTwoPeriodsAndReadsThemBack()
        Using scr As New Screen(New FinDefTax.Trx_AR_NonBusinessIncome)
            ' Period 1 has historical adjustment 100 and current 2,500. Period 2 has 0 and 1,200.
            SaveTwoPeriods(scr, AccountNonBusinessIncome, True, {"txtHistoricalAdjustment", "100", "txtCurrent", "2500"}, {"txtHistoricalAdjustment", "0", "txtCurrent", "1200"})
            Assert.Equal(2500D, scr.Amount("txtCurrent"))
        End Using
    End Sub

    ''' <summary>
    ''' Each row names the screen, its table, the amount column, the box that shows it, and the
    ''' account key. Non-business income keeps its amount in IncomeCurrentYear rather than Amount.
    ''' </summary>
    <Theory>
    <InlineData("Trx_AR_NonBusinessIncome", "Trx_AR_NonBusinessIncome", "IncomeCurrentYear", "txtCurrent", AccountNonBusinessIncome)>
    <InlineData("Trx_AR_NonDeductExpensesPD", "Trx_AR_NonDeductableExpensesPD", "Amount", "txtAmt", AccountNonDeductPD)>
    <InlineData("Trx_AR_DoubleDeductNonTaxPD", "Trx_AR_DoubleDeductNonTaxPD", "Amount", "txtAmt", AccountDoubleDeduct)>
    Public Sub AnAmountWithCents_AsTheTrialBalanceImportWritesIt_IsShownAndSavedBackWhole(ByVal sScreen As String, ByVal sTable As String, ByVal sColumn As String, ByVal sBox As String, ByVal sItem As String)
        ' Month 9 holds 1234.56, written straight into the table as the trial balance import
        ' writes it, then loaded through the screen.
        db.Execute("INSERT INTO " & sTable & " (CompanyID, FiscalYear, FiscalMonth, Fin_AR_AccCode, Fin_AR_BizSource_Code, Fin_AR_Location_Code, Fin_AR_Department_Code, " & sColumn & ") VALUES (1, '2026', '9', @p0, 1, 1, 1, 1234.56)", sItem)
        Using scr As New Screen(CType(Activator.CreateInstance(GetType(FinDefTax.bsForm).Assembly.GetType("FinDefTax." & sScreen)), Windows.Forms.Form))
            Choose(scr, "9", "1", sItem, True)
            Assert.Equal(1234.56D, scr.Amount(sBox))
            ' The loaded record is saved unchanged. The read afterwards checks that the cents
            ' survive (1234.56 stays 1234.56, not 1235).
            SaveNew(scr)
            Assert.True(scr.Messages.Count = 0, String.Join(" | ", scr.Messages))
        End Using
        Assert.Equal(1234.56D, CDec(db.Query("SELECT " & sColumn & " FROM " & sTable & " WHERE FiscalMonth = '9'").Rows(0)(0)))
        ' The other tests of the class count the rows of the year.
        db.Execute("DELETE FROM " & sTable & " WHERE FiscalMonth = '9'")
    End Sub
End Class

''' <summary>Business and pioneer losses and exempt pioneer income, saved for two periods and read back.</summary>
Public Class LossTests
    Implements IClassFixture(Of TaxDatabaseFixture)

    Private ReadOnly db As TaxDatabase

    Public Sub New(ByVal fx As TaxDatabaseFixture)
        db = fx.Database
    End Sub

    <Fact>
    Public Sub BusinessLoss_SavesTwoPeriodsAndReadsThemBack()
        Using scr As New Screen(New FinDefTax.Trx_AR_BusinessLoss)
            ' Period 1 has historical adjustment 10,000 and forfeited 1,000. Period 2 has 2,000
            ' and 0.
            SaveTwoPeriods(scr, Nothing, False, {"txtHistAdj", "10000", "txtForfeited", "1000"}, {"txtHistAdj", "2000", "txtForfeited", "0"})
            Assert.Equal(10000D, scr.Amount("txtHistAdj"))
            Assert.Equal(1000D, scr.Amount("txtForfeited"))
        End Using
        ' Two rows a period: the loss and the forfeited amount.
        Assert.Equal(4, db.Query("SELECT * FROM Trx_AR_BusinessLoss").Rows.Count)
    End Sub

    <Fact>
    Public Sub PioneerLoss_SavesTwoPeriodsAndReadsThemBack()
        Using scr As New Screen(New FinDefTax.Trx_AR_PioneerLoss)
            ' Pioneer forfeited amounts are entered negative, -500 and -200, and read back as
            ' negatives.
            SaveTwoPeriods(scr, Nothing, False, {"txtHistoricalAdjustment", "7000", "txtPioneerForfeited", "-500"}, {"txtHistoricalAdjustment", "0", "txtPioneerForfeited", "-200"})
            Assert.Equal(7000D, scr.Amount("txtHistoricalAdjustment"))
            Assert.Equal(-500D, scr.Amount("txtPioneerForfeited"))
        End Using
    End Sub

    <Fact>
    Public Sub ExemPioneerIn_SavesTwoPeriodsAndReadsThemBack()
        Using scr As New Screen(New FinDefTax.Trx_AR_ExemPioneerIn)
            SaveTwoPeriods(scr, Nothing, False, {"txtPercentageExempted", "70", "txtUtilisationPioneerTotal", "-2000", "txtAdjIncomeNonPioneerBizTotal", "-500"},
                           {"txtPercentageExempted", "70", "txtUtilisationPioneerTotal", "0", "txtAdjIncomeNonPioneerBizTotal", "0"})
            Assert.Equal(-2000D, scr.Amount("txtUtilisationPioneerTotal"))
            Assert.Equal(-500D, scr.Amount("txtAdjIncomeNonPioneerBizTotal"))

            ' The losses set against the income are entered negative: a positive amount is refused.
            Choose(scr, "3", "1")
            Fill(scr, "txtPercentageExempted", "70", "txtUtilisationPioneerTotal", "2000")
            SaveNew(scr)
            Assert.Equal(2, scr.SummaryRows)
        End Using
        Assert.Equal(2, db.Query("SELECT * FROM Trx_AR_ExemptedPioneerIncome").Rows.Count)
    End Sub
End Class

''' <summary>The tax incentives and their deferred-tax-asset variants, saved for two periods and read back.</summary>
Public Class IncentiveTests
    Implements IClassFixture(Of TaxDatabaseFixture)

    Private ReadOnly db As TaxDatabase

    Public Sub New(ByVal fx As TaxDatabaseFixture)
        db = fx.Database
    End Sub

    Public Shared ReadOnly Property Screens As IEnumerable(Of Object())
        Get
            ' The six screens share box names, so one body fills all of them.
            Return {New Object() {"Trx_AR_IndustrialAdjustmentAllowance"}, New Object() {"Trx_AR_IndustrialAdjAllowance_Deduct"},
                    New Object() {"Trx_AR_InvestmentTaxAllowance"}, New Object() {"Trx_AR_InvestmentTaxAllowance_Deduct"},
                    New Object() {"Trx_AR_ReinvestmentAllowance"}, New Object() {"Trx_AR_ReinvestmentAllowance_Deduct"}}
        End Get
    End Property

    <Theory, MemberData(NameOf(Screens))>
    Public Sub Incentive_SavesTwoPeriodsAndReadsThemBack(ByVal sScreen As String)
        Dim frm = CType(Activator.CreateInstance(GetType(FinDefTax.bsForm).Assembly.GetType("FinDefTax." & sScreen)), Windows.Forms.Form)
        Using scr As New Screen(frm)
            SaveTwoPeriods(scr, Nothing, False, {"txtHistoricalAdjustment", "1000", "txtCurrent", "5000", "txtCurrentAmtForfeited", "200", "txtUtilised", "300", "txtRemarks", "first"},
                           {"txtHistoricalAdjustment", "0", "txtCurrent", "800", "txtCurrentAmtForfeited", "0", "txtUtilised", "100", "txtRemarks", "second"})
            Assert.Equal(5000D, scr.Amount("txtCurrent"))
            Assert.Equal(300D, scr.Amount("txtUtilised"))
            ' Period 2: period 1's allowance comes forward this year, and the balance carried forward follows.
            Choose(scr, "2", "1")
            ' Period 2 brings forward period 1's current allowance, forfeited amount and
            ' utilisation: 5,000, 200 and 300.
            Assert.Equal(5000D, scr.Amount("txtBFCurrent"))
            Assert.Equal(200D, scr.Amount("txtBFAmtForfeited"))
            Assert.Equal(300D, scr.Amount("txtBFUtilised"))
            ' Balance carried forward is 1,000 + 5,000 + 800 - 200 - 300 - 100 = 6,200: both
            ' periods' adjustments and allowances less what was forfeited and utilised.
            Assert.Equal(1000D + 5000D + 800D - 200D - 300D - 100D, scr.Amount("txtBalanceCF"))
        End Using
    End Sub
End Class

''' <summary>Current and deferred tax screens, saved for two periods and read back.</summary>
Public Class CurrentDeferredTaxTests
    Implements IClassFixture(Of TaxDatabaseFixture)

    Private ReadOnly db As TaxDatabase

    Public Sub New(ByVal fx As TaxDatabaseFixture)
        db = fx.Database
    End Sub

    <Fact>
    Public Sub CurrentTaxLiabilitiesAssetOpen_SavesTwoPeriodsAndReadsThemBack()
        Using scr As New Screen(New FinDefTax.Trx_AR_CurrentTax_LiabilitiesAsset_Open)
            SaveTwoPeriods(scr, Nothing, False, {"txtHistAdj", "40000"}, {"txtHistAdj", "-500"})
            Assert.Equal(40000D, scr.Amount("txtHistAdj"))
        End Using
    End Sub

    <Fact>
    Public Sub PaymentAndProvisionScreens_SaveTwoPeriodsAndReadThemBack()
        ' All three forms are constructed here, but each is shown and disposed in turn inside the
        ' loop.
        For Each frm As Windows.Forms.Form In {New FinDefTax.Trx_AR_PaymentCurrentTax, New FinDefTax.Trx_AR_UnderOverProvCurrentTax, New FinDefTax.Trx_AR_UnderOverProvDeferTax}
            Using scr As New Screen(frm)
                SaveTwoPeriods(scr, Nothing, False, {"txtAmount", "1500", "txtRemarks", "instalment"}, {"txtAmount", "2500", "txtRemarks", "second"})
                Assert.Equal(1500D, scr.Amount("txtAmount"))
                Assert.Equal("instalment", scr.Control("txtRemarks").Text)
            End Using
        Next
    End Sub

    <Fact>
    Public Sub DefferedTaxAssetsNotRecog_SavesTwoPeriodsAndReadsThemBack()
        Using scr As New Screen(New FinDefTax.Trx_AR_DefferedTaxAssetsNotRecog)
            SaveTwoPeriods(scr, Nothing, False, {"txtHistoricalAdjustment", "100", "txtCurrent", "1000"}, {"txtHistoricalAdjustment", "0", "txtCurrent", "50"})
            Assert.Equal(1000D, scr.Amount("txtCurrent"))
            Choose(scr, "2", "1")
            ' Period 2 brings forward 100 and 1,000. Its closing balance is 100 + 1,000 + 50 =
            ' 1,150.
            Assert.Equal(100D, scr.Amount("txtBalanceBF"))
            Assert.Equal(1000D, scr.Amount("txtBFCurrent"))
            Assert.Equal(1150D, scr.Amount("txtBalanceCF"))
        End Using
    End Sub
End Class
