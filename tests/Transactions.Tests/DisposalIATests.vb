Imports Xunit

''' <summary>
''' An item bought and disposed of in one period, entered through the screens (DisposalReportTests.DisposedItem: cost
''' and CA expenditure 30,000, CA class "Plant and machinery", initial 20%, annual 14%, depreciation 20% a year; sold
''' for 20,000), as the disposal screen, the utilisation screen and the depreciation error tracking then show it.
''' </summary>
<Collection("Asset register")>
Public Class DisposalIATests
    Private ReadOnly db As AssetDatabase

    Public Sub New(ByVal fixture As AssetDatabaseFixture)
        db = fixture.Database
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
            Dim intSource As Integer = DisposalReportTests.DisposedItem(db, "HPD3", intCA, "7", "7", 24000D)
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
        DisposalReportTests.DisposedItem(db, "HPD4", intCA, "8", "8", 30000D)
        Dim lstMessages As List(Of String) = ComputeDepreciation("8")
        Assert.True(lstMessages.Any(Function(s) s.Contains("has been computed")), String.Join(" | ", lstMessages))
        Dim dtReport As DataTable = db.Query("EXEC Finproc_Rpt_AR_DepnETReport @p0, @p1, '8', 0", CStr(AssetDatabase.CompanyID), AssetDatabase.FiscalYear)
        Assert.Empty(dtReport.Select("ItemCode = 'HPD4'"))
    End Sub
End Class
