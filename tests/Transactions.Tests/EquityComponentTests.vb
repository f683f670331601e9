Imports Xunit

''' <summary>
''' The equity component of an asset item's deferred tax on the equity-component screen.
''' Worked example: EQUIP, statutory rate 25% (M_TaxRate), previous year's rate 25%, this year's 24%:
'''   period 1: historical carrying amount 1,000, carried forward 1,500, income component 200:
'''     liabilities HA 1,000 x 25% = 250, CF 1,500 x 24% = 360, movement 360 - 250 - 0 = 110;
'''     change in tax rate (25 - 24)% x (1,000 + 0) = 10; income liability 200 x 24% = 48,
'''     rate difference (25 - 24)% x 200 = 2; equity liability 110 + 10 + 48 = 168;
'''     temporary difference 1,500 - 1,000 - 0 + 200 = 700.
'''   period 2: brought forward 1,500 (liability 1,500 x 25% = 375) and income 200; carried forward
'''     2,000 (480), income 100: movement 480 - 0 - 375 = 105, change 1% x 1,500 = 15, income
'''     (200 + 100) x 24% = 72; equity liability 105 + 15 + 72 = 192.
''' </summary>
<Collection("Asset register")>
Public Class EquityComponentTests
    Private ReadOnly db As AssetDatabase

    Public Sub New(ByVal fixture As AssetDatabaseFixture)
        db = fixture.Database
    End Sub

    <Fact>
    Public Sub EquityComponentLiabilityFromCarryingAmountsAndTaxRates()
        Dim intItem As Integer = db.AddItem("EQUIP", "FINTYPE2", 10, 1, 0)
        db.Execute("INSERT INTO M_TaxRate (CompanyID, FiscalYear, AboveTaxRate) VALUES (@p0, @p1, 25)", AssetDatabase.CompanyID, AssetDatabase.FiscalYear)
        Using scr As Screen = OpenItem(New FinDefTax.Trx_AR_EquityComponent, "1", intItem, True)
            Assert.True(scr.Control("txtHACarryingAmount").Visible)
            ' A rate beyond 100% is refused on the field.
            scr.Type("txtPrevTaxRate", "125")
            scr.Press("tlbBsForm_ToolBarbtnSaveNNew_Click")
            Assert.NotEqual("", scr.ErrorOn("txtPrevTaxRate"))
            scr.Type("txtPrevTaxRate", "25")
            scr.Type("txtCurrentTaxRate", "24")
            scr.Type("txtHACarryingAmount", "1000")
            scr.Type("txtCFCarryAmount", "1500")
            scr.Type("txtCurrent", "200")
            Assert.Equal(250D, scr.Amount("txtHALiabilities"))
            Assert.Equal(360D, scr.Amount("txtCFLiabilities"))
            Assert.Equal(110D, scr.Amount("txtMovementLiabilities"))
            Assert.Equal(10D, scr.Amount("txtChgTaxRate"))
            Assert.Equal(48D, scr.Amount("txtIncomeComLiabilities"))
            Assert.Equal(2D, scr.Amount("txtIncomeComTaxRateDiff"))
            Assert.Equal(168D, scr.Amount("txtEquityComLiabilities"))
            Assert.Equal(700D, scr.Amount("txtEquityComTempDiff"))
            scr.Press("tlbBsForm_ToolBarbtnSaveNNew_Click")
            Assert.True(scr.Messages.Count = 0, String.Join(" | ", scr.Messages))
        End Using

        Using scr As Screen = OpenItem(New FinDefTax.Trx_AR_EquityComponent, "2", intItem, True)
            Assert.False(scr.Control("txtHACarryingAmount").Visible)
            Assert.Equal(25D, scr.Amount("txtPrevTaxRate"))
            Assert.Equal(1500D, scr.Amount("txtBFCarryingAmount"))
            Assert.Equal(375D, scr.Amount("txtBFLiabilities"))
            Assert.Equal(200D, scr.Amount("txtBFCurrent"))
            scr.Type("txtCFCarryAmount", "2000")
            scr.Type("txtCurrent", "100")
            Assert.Equal(105D, scr.Amount("txtMovementLiabilities"))
            Assert.Equal(15D, scr.Amount("txtChgTaxRate"))
            Assert.Equal(72D, scr.Amount("txtIncomeComLiabilities"))
            Assert.Equal(192D, scr.Amount("txtEquityComLiabilities"))
            scr.Press("tlbBsForm_ToolBarbtnSaveNNew_Click")
            Assert.True(scr.Messages.Count = 0, String.Join(" | ", scr.Messages))
            Assert.Equal(2, scr.SummaryValues("FiscalMonth").Length)
        End Using

        ' Period 1 retrieved as saved, then deleted.
        Using scr As Screen = OpenItem(New FinDefTax.Trx_AR_EquityComponent, "1", intItem, True)
            Assert.Equal(1000D, scr.Amount("txtHACarryingAmount"))
            Assert.Equal(168D, scr.Amount("txtEquityComLiabilities"))
            scr.Answer("tlbBsForm_ToolBarbtnDelete_Click", "Yes")
        End Using
        Assert.Equal(1, db.Query("SELECT Fin_AR_EquityComponents_Code FROM Trx_AR_EquityComponents_Main WHERE Fin_AR_Item_Code = @p0", intItem).Rows.Count)
    End Sub
End Class
