Imports Xunit

''' <summary>
''' A company that transacts by year (M_CompanyProfile.ParameterID YEAR): its entries go into the year's last period,
''' where Compute Depreciation charges the whole year's depreciation. Entries of period 12 of 2026:
''' - PRESS (asset P001, depreciation 20%): cost 120,000, charged 24,000 (20% x 120,000, the year's charge);
''' - DRILL (asset P002, depreciation 10%): cost 50,000, charged 4,000 where the year's 10% x 50,000 = 5,000 is due.
''' </summary>
Public Class YearlyCompanyFixture
    Inherits ReportDatabase

    Public Sub New()
        Execute("UPDATE M_CompanyProfile SET ParameterID = 'YEAR' WHERE CompanyID = @p0", CompanyID)
        ProgramGlobal("gTransactionYearType") = "YEAR"
        Dim iPress As Integer = Insert("INSERT INTO M_AR_AssetItem (CompanyID, Fin_AR_SubCategory_Code, Code, Description, Fin_AR_BizSource_Code, DepreciationRatePercentage, TypeOfFinancingCode) VALUES (@p0, 1, 'P001', 'Press', 1, 20, 'FINTYPE2')", CompanyID)
        Dim iDrill As Integer = Insert("INSERT INTO M_AR_AssetItem (CompanyID, Fin_AR_SubCategory_Code, Code, Description, Fin_AR_BizSource_Code, DepreciationRatePercentage, TypeOfFinancingCode) VALUES (@p0, 1, 'P002', 'Drill', 1, 10, 'FINTYPE2')", CompanyID)
        AssetEntry(iPress, "2026", "12", 120000, 24000)
        AssetEntry(iDrill, "2026", "12", 50000, 4000)
    End Sub
End Class

Public Class YearlyCompanyTests
    Implements IClassFixture(Of YearlyCompanyFixture)

    Public Sub New(ByVal dbFixture As YearlyCompanyFixture)
    End Sub

    ''' <summary>
    ''' The depreciation error tracking of a yearly company (the screen sets the period and "monthly" itself) expects the
    ''' year's charge: the press's 24,000 agrees; the drill's 4,000 is 1,000 short of the 5,000 expected.
    ''' </summary>
    <Fact>
    Public Sub DepreciationErrorTrackingExpectsTheYearsChargeOfAYearlyCompany()
        Using rsScreen As New ReportScreen(New FinDefTax.Rpt_AR_DepnETReport)
            Dim dtReport As DataTable = rsScreen.Process()
            Assert.True(rsScreen.Messages.Count = 0, String.Join(" | ", rsScreen.Messages))
            Dim drDrill As DataRow = dtReport.Rows.Cast(Of DataRow).Single
            Assert.Equal("P002", drDrill("ItemCode"))
            Assert.Equal(5000D, CDec(drDrill("DepreciationExpected")))
            Assert.Equal(-1000D, CDec(drDrill("Difference")))
        End Using
    End Sub
End Class
