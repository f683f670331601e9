Imports System.Windows.Forms
Imports Xunit

''' <summary>The database of the asset-register screens, shared by the tests of one class.</summary>
Public Class AssetDatabaseFixture
    Implements IDisposable
    Public ReadOnly Database As AssetDatabase
    Public Sub New()
        FinDefTax.clsError.resourcesError.InitializeResources()
        Database = New AssetDatabase
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        Database.Dispose()
    End Sub
End Class

''' <summary>The asset-register tests share one database and run one after another (the program's connection is global).</summary>
<CollectionDefinition("Asset register")>
Public Class AssetRegisterCollection
    Implements ICollectionFixture(Of AssetDatabaseFixture)
End Class

''' <summary>Steps a user takes on the asset-register screens.</summary>
Public Module AssetSteps
    ''' <summary>
    ''' Opens a screen of an asset item in a period, the item picked from the unfiltered list; with blnAdd
    ''' through the summary's Add, which shows the details tab.
    ''' </summary>
    Public Function OpenItem(ByVal frmScreen As Form, ByVal sPeriod As String, ByVal intItem As Integer, Optional ByVal blnAdd As Boolean = False) As Screen
        Dim scr As New Screen(frmScreen)
        If blnAdd Then scr.Press("dgvSummary_labelAdd")
        scr.Check("chkFilterOption")
        scr.Pick("cboPeriod", sPeriod, "FiscalMonth")
        scr.Pick("cboAssetItem", CStr(intItem), "Fin_AR_Item_Code")
        Return scr
    End Function

    ''' <summary>Opens the addition/adjustment entry of an asset item in a period.</summary>
    Public Function OpenEntry(ByVal sPeriod As String, ByVal intItem As Integer) As Screen
        Return OpenItem(New FinDefTax.Trx_AR_Entry, sPeriod, intItem)
    End Function

    ''' <summary>Opens a screen of a CA item (of its asset item) in a period: the hire-purchase instalment, say.</summary>
    Public Function OpenCAItem(ByVal frmScreen As Form, ByVal sPeriod As String, ByVal intItem As Integer, ByVal intCA As Integer) As Screen
        Dim scr As Screen = OpenItem(frmScreen, sPeriod, intItem)
        scr.Pick("cboCAItem", CStr(intCA), "Fin_AR_CAItem_Code")
        Return scr
    End Function

    ''' <summary>Opens the capital-allowance entry of a CA item in a period.</summary>
    Public Function OpenCAEntry(ByVal sPeriod As String, ByVal intItem As Integer, ByVal intCA As Integer) As Screen
        Return OpenCAItem(New FinDefTax.Trx_AR_CAEntry, sPeriod, intItem, intCA)
    End Function

    ''' <summary>Opens the disposal of a CA item in a period, its tax written-down value fetched.</summary>
    Public Function OpenDisposal(ByVal sPeriod As String, ByVal intItem As Integer, ByVal intCA As Integer) As Screen
        Dim scr As Screen = OpenCAItem(New FinDefTax.Trx_AR_Disposal, sPeriod, intItem, intCA)
        scr.Press("btnQualiTWDVUpdate_Click")
        WaitForProgress()
        Return scr
    End Function

    ''' <summary>Opens the utilisation of capital allowances of a business source in a period.</summary>
    Public Function OpenUtilisation(ByVal sPeriod As String, ByVal intSource As Integer) As Screen
        Dim scr As New Screen(New FinDefTax.Trx_AR_UtilisationCA)
        scr.Pick("cboPeriod", sPeriod, "FiscalMonth")
        scr.Pick("cboBizSource", CStr(intSource), "Fin_AR_BizSource_Code")
        Return scr
    End Function

    ''' <summary>Enters the profit (or loss) before tax of a business source in a period on its screen.</summary>
    Public Sub EnterProfit(ByVal sPeriod As String, ByVal intSource As Integer, ByVal sAmount As String)
        Using scr As New Screen(New FinDefTax.Trx_AR_PLBeforeTax)
            scr.Pick("cboPeriod", sPeriod, "FiscalMonth")
            scr.Pick("cboBizSource", CStr(intSource), "Fin_AR_BizSource_Code")
            scr.Pick("cboLocation", "1", "Fin_AR_Location_Code")
            scr.Pick("cboDepartment", "1", "Fin_AR_Department_Code")
            scr.Type("txtPL", sAmount)
            scr.Press("tlbBsForm_ToolBarbtnSaveNNew_Click")
            Assert.True(scr.Messages.Count = 0, String.Join(" | ", scr.Messages))
        End Using
    End Sub

    ''' <summary>Runs Compute Depreciation for a period over every item the screen lists (all types, all categories).</summary>
    Public Function ComputeDepreciation(ByVal sPeriod As String) As List(Of String)
        Using scr As New Screen(New FinDefTax.Trx_AR_ComputeDepn)
            scr.Check("chkAllAssetType")
            scr.Check("chkallMainCat")
            scr.Check("chkallSubCat")
            scr.Pick("cboPeriod", sPeriod, "FiscalMonth")
            scr.Check("chkSelectAll", False)
            scr.Check("chkSelectAll")
            scr.Press("ProcessClick")
            WaitForProgress()
            Return scr.Messages
        End Using
    End Function

    ''' <summary>The charge for the period posted for an item: qualifying and non-qualifying.</summary>
    Public Function Charge(ByVal db As AssetDatabase, ByVal intItem As Integer, ByVal sPeriod As String, ByVal sDataType As String) As Decimal
        Dim dt As DataTable = db.Query("SELECT B.Addition FROM Trx_AR_Entry_Main A INNER JOIN Trx_AR_Entry_Detail B ON A.Fin_AR_Entry_Code = B.Fin_AR_Entry_Code " &
                                       "WHERE A.Fin_AR_Item_Code = @p0 AND A.FiscalMonth = @p1 AND B.CodeType = 'AP' AND B.DataType = @p2", intItem, sPeriod, sDataType)
        Return If(dt.Rows.Count = 0, -1D, CDec(dt.Rows(0)(0)))
    End Function

    ''' <summary>
    ''' A company of its own (by year or by period): 2026 and its periods, tax 24%, business source CAB with the AR profile
    ''' (IA kept on disposal), its asset type and categories; the program's globals point at it. Returns the source.
    ''' </summary>
    Public Function NewCompany(ByVal db As AssetDatabase, ByVal sType As String, ByRef intCompany As Integer) As Integer
        db.Execute("INSERT INTO M_CompanyProfile (CompanyName, CurrentYear, ParameterID, CAValue1, CAValue2, DepValue1, DepValue2, DepAsset, DepDisposal) VALUES ('Carried Forward Sdn Bhd', '2026', @p0, 1, 1, 1, 1, 1, 0)", sType)
        intCompany = CInt(db.Query("SELECT MAX(CompanyID) FROM M_CompanyProfile").Rows(0)(0))
        Dim intSource As Integer = db.AddSource(intCompany, "CAB", "Carried forward")
        db.Execute("INSERT INTO M_AR_AssetsType (CompanyID, Code, Description) VALUES (@p0, 'PPE', 'Property, plant and equipment')", intCompany)
        db.Execute("INSERT INTO M_AR_MainCategory (CompanyID, Code, Description, Fin_AR_AssetType_Code) SELECT @p0, 'PM', 'Plant and machinery', MAX(Fin_AR_AssetType_Code) FROM M_AR_AssetsType", intCompany)
        db.Execute("INSERT INTO M_AR_SubCategory (CompanyID, Code, Description, Fin_AR_MainCategory_Code) SELECT @p0, 'MAC', 'Machinery', MAX(Fin_AR_MainCategory_Code) FROM M_AR_MainCategory", intCompany)
        db.Execute("INSERT INTO M_AR_Profile (CompanyID, Fin_AR_BizSource_Code, Fin_AR_Location_Code, Fin_AR_Department_Code, ClaimIADispose) VALUES (@p0, @p1, 1, 1, 1)", intCompany, intSource)
        db.Execute("INSERT INTO M_TaxRate (CompanyID, FiscalYear, FromChargeableIncome, ToChargeableIncome, FromTaxRate, AboveChargeableIncome, AboveTaxRate, AverageTaxRate, RA, ITA, IAA) VALUES (@p0, '2026', 0, 500000, 24, 500000, 24, 24, 0, 0, 0)", intCompany)
        db.AddYear(intCompany, 2026)
        BaseDatabase.ProgramGlobal("gCompanyID") = CStr(intCompany)
        BaseDatabase.ProgramGlobal("gTransactionYearType") = sType
        Return intSource
    End Function

    ''' <summary>An item of the company, its source and sub category, CA class "Plant and machinery" (20% / 14%), bought for sCost in sPeriod.</summary>
    Public Function BoughtItem(ByVal db As AssetDatabase, ByVal sCode As String, ByVal intCompany As Integer, ByVal intSource As Integer, ByVal sPeriod As String, ByVal sCost As String, ByRef intCA As Integer) As Integer
        Dim intItem As Integer = db.AddItem(sCode, "FINTYPE2", 10, 1, intCA)
        db.Execute("UPDATE M_AR_AssetItem SET CompanyID = @p0, Fin_AR_BizSource_Code = @p1, Fin_AR_SubCategory_Code = (SELECT MAX(Fin_AR_SubCategory_Code) FROM M_AR_SubCategory WHERE CompanyID = @p0) " &
                   "WHERE Fin_AR_Item_Code = @p2", intCompany, intSource, intItem)
        db.Execute("UPDATE M_AR_CAItem SET CompanyID = @p0 WHERE Fin_AR_CAItem_Code = @p1", intCompany, intCA)
        Using scr As Screen = OpenEntry(sPeriod, intItem)
            scr.Type("txtACVQualifyingAddition", sCost)
            scr.Press("tlbBsForm_ToolBarbtnSaveNNew_Click")
        End Using
        Using scr As Screen = OpenCAEntry(sPeriod, intItem, intCA)
            scr.Type("txtCAExpenditureAddition", sCost)
            scr.Press("tlbBsForm_ToolBarbtnSaveNNew_Click")
        End Using
        Return intItem
    End Function

    ''' <summary>Opens the transfer of a period from one asset item (and CA item) to another, both lists unfiltered.</summary>
    Public Function OpenItemTransfer(ByVal sPeriod As String, ByVal intFrom As Integer, ByVal intTo As Integer, ByVal intFromCA As Integer, ByVal intToCA As Integer) As Screen
        Dim scr As New Screen(New FinDefTax.Trx_AR_Transfer)
        scr.Check("chkFromFilterOption")
        scr.Check("chkToFilterOption")
        scr.Pick("cboPeriod", sPeriod, "FiscalMonth")
        scr.Pick("cboFromAssetItem", CStr(intFrom), "Fin_AR_Item_Code")
        scr.Pick("cboToAssetItem", CStr(intTo), "Fin_AR_Item_Code")
        scr.Pick("cboFromCAItem", CStr(intFromCA), "Fin_AR_CAItem_Code")
        scr.Pick("cboToCAItem", CStr(intToCA), "Fin_AR_CAItem_Code")
        Return scr
    End Function
End Module

''' <summary>
''' Additions entered on the asset-register entry screen, depreciation computed for them on the compute
''' screen, and capital allowances worked out on the CA entry screen.
''' Worked example (company by period, 12 periods, DepAsset on, DepDisposal off, factors 1/1):
'''   MACH, hire purchase, 20% a year: period 1 addition qualifying 120,000, non-qualifying 30,000
'''     depreciation period 1 = 120,000 x 20% / 12 = 2,000 and 30,000 x 20% / 12 = 500.
'''   VAN, cash, 10% a year: period 1 addition qualifying 50,000
'''     period 1 = round(50,000 x 10% / 12 = 416.67) = 417; period 2 = round(833.33) - round(416.67) = 416.
'''   MACH's CA item (initial 20%, annual 14%): period 1 IA = 20% x 120,000 = 24,000,
'''     AA = 1/12 x 14% x 120,000 = 1,400; period 2 brings forward expenditure 120,000, residual
'''     120,000 - 24,000 - 1,400 = 94,600, and claims AA round(2/12 x 16,800) - 1,400 = 1,400, no IA.
''' </summary>
<Collection("Asset register")>
Public Class DepreciationTests

    Private ReadOnly db As AssetDatabase
    Private Shared intMach, intMachCA, intVan As Integer

    Public Sub New(ByVal fixture As AssetDatabaseFixture)
        db = fixture.Database
        If intMach = 0 OrElse db.Query("SELECT 1 FROM M_AR_AssetItem WHERE Code = 'MACH'").Rows.Count = 0 Then
            intMach = db.AddItem("MACH", "FINTYPE2", 20, 1, intMachCA)
            intVan = db.AddItem("VAN", "FINTYPE2", 10, 2, 0)
            Using scr As Screen = OpenEntry("1", intMach)
                scr.Type("txtACVQualifyingAddition", "120000")
                scr.Type("txtACVNonQualifyingAddition", "30000")
                scr.Press("tlbBsForm_ToolBarbtnSaveNNew_Click")
                Assert.True(scr.Messages.Count = 0, String.Join(" | ", scr.Messages))
            End Using
            Using scr As Screen = OpenEntry("1", intVan)
                scr.Type("txtACVQualifyingAddition", "50000")
                scr.Press("tlbBsForm_ToolBarbtnSaveNNew_Click")
                Assert.True(scr.Messages.Count = 0, String.Join(" | ", scr.Messages))
            End Using
        End If
    End Sub

    <Fact>
    Public Sub AdditionComputedToDepreciationForEachItemAndPeriod()
        Dim lstMessages As List(Of String) = ComputeDepreciation("1")
        Assert.True(lstMessages.Any(Function(s) s.Contains("has been computed")), String.Join(" | ", lstMessages))
        Assert.Equal(2000D, Charge(db, intMach, "1", "QUALIFYING"))
        Assert.Equal(500D, Charge(db, intMach, "1", "NONQUALIFYING"))
        Assert.Equal(417D, Charge(db, intVan, "1", "QUALIFYING"))
        Assert.Equal(0D, Charge(db, intVan, "1", "NONQUALIFYING"))

        ' Period 2 has no entry yet: the computation makes one, and its rounding keeps the year to date whole.
        ComputeDepreciation("2")
        Assert.Equal(2000D, Charge(db, intMach, "2", "QUALIFYING"))
        Assert.Equal(416D, Charge(db, intVan, "2", "QUALIFYING"))

        ' The entry screen shows the charge with the cost and depreciation carried forward.
        Using scr As Screen = OpenEntry("2", intMach)
            Assert.Equal(120000D, scr.Amount("txtACVQualifyingBalBF"))
            Assert.Equal(2000D, scr.Amount("txtADQualifingBalBF"))
            Assert.Equal(2000D, scr.Amount("txtADQualifyingCharrgePeriod"))
            Assert.Equal(4000D, scr.Amount("txtADQualifyingBalCF"))
            Assert.Equal(150000D, scr.Amount("txtACVTotalBalCF"))
        End Using
    End Sub

    ''' <summary>
    ''' The charge worked out on the entry screen through the rate dialog (M_AR_Percent).
    ''' PRESS, 12% a year, depreciated on a threshold of 50,000: period 1 addition qualifying 80,000 and
    ''' non-qualifying 10,000; the qualifying base is the threshold, 50,000, the non-qualifying base the
    ''' rest, 80,000 + 10,000 - 50,000 = 40,000: charges 50,000 x 12% / 12 = 500 and 40,000 x 12% / 12 = 400.
    ''' DIE, no percentage but the fraction 1 / 8 of a year: addition qualifying 50,000, the dialog's rate
    ''' changed to 1 / 10: 50,000 x 1/10 / 12 = 416.67, charged 417.
    ''' </summary>
    <Fact>
    Public Sub RateDialogComputesTheChargeOnTheThresholdOrByFraction()
        Dim intPress As Integer = db.AddItem("PRESS", "FINTYPE2", 12, 1, 0)
        db.Execute("UPDATE M_AR_AssetItem SET UseThreshold = 1, ThresholdAmount = 50000 WHERE Fin_AR_Item_Code = @p0", intPress)
        Using scr As Screen = OpenEntry("1", intPress)
            scr.Type("txtACVQualifyingAddition", "80000")
            scr.Type("txtACVNonQualifyingAddition", "10000")
            scr.ComputeWithRate("btnQualiPercent_Click")
            Assert.Equal(500D, scr.Amount("txtADQualifyingCharrgePeriod"))
            Assert.Equal(400D, scr.Amount("txtADNonQualifyingCharrgePeriod"))
        End Using

        Dim intDie As Integer = db.AddItem("DIE", "FINTYPE2", 0, 1, 0)
        db.Execute("UPDATE M_AR_AssetItem SET DepreciationRateDenominator = 1, DepreciationRateNumerator = 8 WHERE Fin_AR_Item_Code = @p0", intDie)
        Using scr As Screen = OpenEntry("1", intDie)
            scr.Type("txtACVQualifyingAddition", "50000")
            scr.ComputeWithRate("btnQualiPercent_Click", "txtNumerator", "10")
            Assert.Equal(417D, scr.Amount("txtADQualifyingCharrgePeriod"))
            Assert.Equal(0D, scr.Amount("txtADNonQualifyingCharrgePeriod"))
        End Using
    End Sub

    ''' <summary>
    ''' The movements of an earlier period, as the rate dialog reads them back, keep their cents: a cost
    ''' held as 50,000.60 (an imported entry) is not rounded to 50,001.
    ''' </summary>
    <Fact>
    Public Sub MovementsReadBackForTheRateDialogKeepTheirCents()
        Dim intLathe As Integer = db.AddItem("LATHE", "FINTYPE2", 10, 1, 0)
        Using scr As Screen = OpenEntry("1", intLathe)
            scr.Type("txtACVQualifyingAddition", "50000")
            scr.Press("tlbBsForm_ToolBarbtnSaveNNew_Click")
        End Using
        db.Execute("UPDATE Trx_AR_Entry_Detail SET Addition = 50000.6 WHERE CodeType = 'CSR' AND DataType = 'QUALIFYING' AND " &
                   "Fin_AR_Entry_Code IN (SELECT Fin_AR_Entry_Code FROM Trx_AR_Entry_Main WHERE Fin_AR_Item_Code = @p0)", intLathe)
        Dim dblHistAdj, dblBF, dblAddition, dblHP, dblTransfer, dblDisposal, dblAdj, dblBalance As Double
        Call New FinDefTax.clsTrxARComputeDepn().ps_RetrieveQualinNonQualiAmt("1", CStr(intLathe), "QUALIFYING", "CSR", dblHistAdj, dblBF, dblAddition,
                                                                               dblHP, dblTransfer, dblDisposal, dblAdj, dblBalance)
        Assert.Equal(50000.6, dblAddition)
        Assert.Equal(50000.6, dblBalance)
    End Sub

    ''' <summary>
    ''' Every batch of a run goes in one transaction: an item whose rate of depreciation is beyond what
    ''' the register holds (1E+30 %) fails the computation, and the charges already posted for the
    ''' items before it in the run are taken back.
    ''' </summary>
    <Fact>
    Public Sub ComputationOverSeveralItemsIsRolledBackWhenOneFails()
        Dim intBig As Integer = db.AddItem("ZZZBIG", "FINTYPE2", 1.0E+30, 2, 0)

        Dim lstMessages As List(Of String) = ComputeDepreciation("3")
        Assert.True(lstMessages.Any(Function(s) s.Contains("could not be computed")), String.Join(" | ", lstMessages))
        Assert.Equal(-1D, Charge(db, intMach, "3", "QUALIFYING"))
        Assert.Equal(-1D, Charge(db, intVan, "3", "QUALIFYING"))

        ' With a rate it can hold the same run posts every item.
        db.Execute("UPDATE M_AR_AssetItem SET DepreciationRatePercentage = 10 WHERE Fin_AR_Item_Code = @p0", intBig)
        ComputeDepreciation("3")
        Assert.Equal(2000D, Charge(db, intMach, "3", "QUALIFYING"))
        Assert.Equal(417D, Charge(db, intVan, "3", "QUALIFYING"))
    End Sub

    ''' <summary>
    ''' A group without the right to save transactions is refused with its message and nothing is saved;
    ''' an entry without a period is held on the screen.
    ''' </summary>
    <Fact>
    Public Sub EntryIsRefusedWithoutTheRightToSaveOrWithoutAPeriod()
        Dim intCount As Integer = db.Query("SELECT Fin_AR_Entry_Code FROM Trx_AR_Entry_Main").Rows.Count
        Using scr As Screen = OpenEntry("4", intMach)
            scr.Type("txtACVQualifyingAddition", "5000")
            FinDefTax.clsData.UserGroupId = 99
            Try
                scr.Press("tlbBsForm_ToolBarbtnSaveNNew_Click")
            Finally
                FinDefTax.clsData.UserGroupId = 2
            End Try
            Assert.True(scr.Messages.Count = 1 AndAlso scr.Messages(0).Contains("no right to save"), String.Join(" | ", scr.Messages))
        End Using
        Using scr As New Screen(New FinDefTax.Trx_AR_Entry)
            scr.Check("chkFilterOption")
            scr.Pick("cboAssetItem", CStr(intMach), "Fin_AR_Item_Code")
            scr.Type("txtACVQualifyingAddition", "5000")
            scr.Press("tlbBsForm_ToolBarbtnSaveNNew_Click")
        End Using
        Assert.Equal(intCount, db.Query("SELECT Fin_AR_Entry_Code FROM Trx_AR_Entry_Main").Rows.Count)
    End Sub
End Class
