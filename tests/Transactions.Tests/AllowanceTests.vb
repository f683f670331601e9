Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Capital allowances of a CA item on the CA entry screen, its disposal with the balancing allowance or
''' charge, and a transfer moving cost and allowances between items.
''' Worked example: LORRY (hire purchase, depreciation 20%), its CA item of class "Plant and machinery"
''' (initial 20%, annual 14%, 12 periods):
'''   period 1 addition 120,000 (its cost in the register too): IA = 20% x 120,000 = 24,000; AA = 1/12 x 14% x 120,000 = 1,400.
'''   period 2: brought forward expenditure 120,000, residual 120,000 - 24,000 - 1,400 = 94,600;
'''     AA = round(2/12 x 16,800) - 1,400 = 1,400; IA 0.
'''   disposal in period 3 (the AR profile gives back the year's IA on a disposal): tax written-down
'''     value = 120,000 - AA 2,800 = 117,200; allowances claimed = cost 120,000 - TWDV 117,200 = 2,800;
'''     proceeds 118,000: balancing charge 118,000 - 117,200 = 800;
'''     proceeds 150,000: the charge is held to the allowances claimed, 2,800;
'''     proceeds 80,000: balancing allowance 80,000 - 117,200 = -37,200.
'''   period 4 brings nothing forward: expenditure 120,000 - 120,000, residual 120,000 - 117,200 - 2,800.
''' </summary>
<Collection("Asset register")>
Public Class AllowanceTests

    Private ReadOnly db As AssetDatabase

    Public Sub New(ByVal fixture As AssetDatabaseFixture)
        db = fixture.Database
    End Sub

    <Fact>
    Public Sub AllowancesOfACAItemAndItsDisposalGiveTheBalancingAllowanceOrCharge()
        Dim intCA As Integer
        Dim intItem As Integer = db.AddItem("LORRY", "FINTYPE2", 20, 1, intCA)
        ' Its cost in the register, which the disposal may not exceed.
        Using scr As Screen = OpenEntry("1", intItem)
            scr.Type("txtACVQualifyingAddition", "120000")
            scr.Press("tlbBsForm_ToolBarbtnSaveNNew_Click")
        End Using
        Using scr As Screen = OpenCAEntry("1", intItem, intCA)
            scr.Type("txtCAExpenditureAddition", "120000")
            Assert.Equal(24000D, scr.Amount("txtCAIA"))
            Assert.Equal(1400D, scr.Amount("txtCAAA"))
            scr.Press("tlbBsForm_ToolBarbtnSaveNNew_Click")
            Assert.True(scr.Messages.Count = 0, String.Join(" | ", scr.Messages))
        End Using
        Using scr As Screen = OpenCAEntry("2", intItem, intCA)
            Assert.Equal(120000D, scr.Amount("txtCAExpdentireBalBf"))
            Assert.Equal(94600D, scr.Amount("txtCAResidualBalBf"))
            Assert.Equal(0D, scr.Amount("txtCAIA"))
            Assert.Equal(1400D, scr.Amount("txtCAAA"))
        End Using

        ' The disposal screen fetches the tax written-down value and sets the proceeds against it.
        Using scr As Screen = OpenDisposal("3", intItem, intCA)
            Assert.Equal(117200D, scr.Amount("txtTWDV"))
            scr.Type("txtCostQualifying", "120000")
            scr.Type("txtDisposalProceedQualifying", "118000")
            Assert.Equal(2800D, scr.Amount("txtCapitalAllowanceClaimed"))
            Assert.Equal(800D, scr.Amount("txtBABC"))
            scr.Type("txtDisposalProceedQualifying", "150000")
            Assert.Equal(2800D, scr.Amount("txtBABC"))
            scr.Type("txtDisposalProceedQualifying", "80000")
            Assert.Equal(-37200D, scr.Amount("txtBABC"))
            scr.Press("tlbBsForm_ToolBarbtnSaveNNew_Click")
            ' Only the progress window the fetch shows ("System in Progress") came up.
            Assert.True(scr.Messages.All(Function(s) s.StartsWith("System in Progress")), String.Join(" | ", scr.Messages))
        End Using
        Dim dtDisposal As DataTable = db.Query("SELECT B.DisposalProceed, B.Cost, B.TWDV FROM Trx_AR_Disposal_Main A INNER JOIN Trx_AR_Disposal_Detail B ON A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code " &
                                               "WHERE A.Fin_AR_CAItem_Code = @p0 AND B.DataType = 'QUALIFYING'", intCA)
        Assert.Equal(1, dtDisposal.Rows.Count)
        Assert.Equal(80000D, CDec(dtDisposal.Rows(0)("DisposalProceed")))
        Assert.Equal(117200D, CDec(dtDisposal.Rows(0)("TWDV")))

        ' After the disposal the CA item brings nothing forward into period 4.
        Using scr As Screen = OpenCAEntry("4", intItem, intCA)
            Assert.Equal(0D, scr.Amount("txtCAExpdentireBalBf"))
            Assert.Equal(0D, scr.Amount("txtCAResidualBalBf"))
        End Using
    End Sub

    ''' <summary>
    ''' A hire-purchase instalment makes that much of the cost qualifying and earns its allowances.
    ''' Worked example: CRANE (hire purchase, CA class "Plant and machinery": IA 20%, AA 14%), cost 50,000
    ''' entered non-qualifying in period 1; instalment of principal 10,000 (interest in suspense 1,500) in
    ''' period 2: the entry screen moves 10,000 from non-qualifying to qualifying; the CA entry screen takes
    ''' it as expenditure with IA 20% x 10,000 = 2,000 and AA round(2/12 x 14% x 10,000) = 233; period 3
    ''' brings forward expenditure 10,000 and residual 10,000 - 2,000 - 233 = 7,767.
    ''' </summary>
    <Fact>
    Public Sub HirePurchaseInstalmentMakesCostQualifyingForAllowances()
        Dim intCA As Integer
        Dim intItem As Integer = db.AddItem("CRANE", "FINTYPE2", 20, 1, intCA)
        Using scr As Screen = OpenEntry("1", intItem)
            scr.Type("txtACVNonQualifyingAddition", "50000")
            scr.Press("tlbBsForm_ToolBarbtnSaveNNew_Click")
        End Using
        Using scr As Screen = OpenCAItem(New FinDefTax.Trx_AR_HirePurchase, "2", intItem, intCA)
            scr.Type("txtPrincipleQualifying", "10000")
            scr.Type("txtInterestSuspenseQuali", "1500")
            scr.Press("tlbBsForm_ToolBarbtnSaveNNew_Click")
            Assert.True(scr.Messages.Count = 0, String.Join(" | ", scr.Messages))
        End Using
        Using scr As Screen = OpenEntry("2", intItem)
            Assert.Equal(10000D, scr.Amount("txtACVQualifyingHPInstall"))
            Assert.Equal(-10000D, scr.Amount("txtACVNonQualifyingHPInstall"))
            Assert.Equal(10000D, scr.Amount("txtACVQualifyingBalCF"))
            Assert.Equal(40000D, scr.Amount("txtACVNonQualifyingBalCF"))
        End Using
        Using scr As Screen = OpenCAEntry("2", intItem, intCA)
            Assert.Equal(10000D, scr.Amount("txtCAExpenditureHPInstall"))
            Assert.Equal(2000D, scr.Amount("txtCAIA"))
            Assert.Equal(233D, scr.Amount("txtCAAA"))
        End Using
        Using scr As Screen = OpenCAEntry("3", intItem, intCA)
            Assert.Equal(10000D, scr.Amount("txtCAExpdentireBalBf"))
            Assert.Equal(7767D, scr.Amount("txtCAResidualBalBf"))
        End Using
    End Sub

    ''' <summary>
    ''' The schedule of capital allowances, the utilisation screen and the CA entry screens agree on a transfer and a
    ''' hire-purchase instalment. Worked example, business source SCH, period 12 of 12:
    '''   LATHE1 (Plant and machinery: IA 20%, AA 14%) CA addition 96,000, 12,000 of it (residual 12,000) transferred to
    '''     LATHE2: IA 20% x 96,000 = 19,200; AA 14% x (96,000 - 12,000) = 11,760;
    '''   LATHE2 (same class) brings in 12,000: AA 14% x 12,000 = 1,680;
    '''   LORRY1 (Motor vehicles: IA 20%, AA 20%) hire-purchase principal 15,000: IA 3,000, AA 3,000;
    '''   IA 19,200 + 3,000 = 22,200; AA 11,760 + 1,680 + 3,000 = 16,440.
    '''   LATHE2 then sold for 9,000 (cost 12,000): carried forward 0 and no AA, nothing negative.
    ''' </summary>
    <Fact>
    Public Sub ScheduleCountsTransfersAndHirePurchaseAsTheCAEntryScreensDo()
        Dim intSource As Integer = db.AddSource(AssetDatabase.CompanyID, "SCH", "Schedule")
        Dim sCodes() As String = {"LATHE1", "LATHE2", "LORRY1"}
        Dim intCA(2), intItem(2) As Integer
        For i As Integer = 0 To 2
            intItem(i) = db.AddItem(sCodes(i), "FINTYPE2", 20, If(i = 2, 2, 1), intCA(i))
            db.Execute("UPDATE M_AR_AssetItem SET Fin_AR_BizSource_Code = @p0 WHERE Fin_AR_Item_Code = @p1", intSource, intItem(i))
            ' In the register and the CA entry of the year, as a transfer asks of both items; the lorry's cost not yet qualifying.
            Using scr As Screen = OpenEntry("12", intItem(i))
                scr.Type(If(i = 2, "txtACVNonQualifyingAddition", "txtACVQualifyingAddition"), {"96000", "0", "15000"}(i))
                scr.Press("tlbBsForm_ToolBarbtnSaveNNew_Click")
            End Using
            If i < 2 Then
                Using scr As Screen = OpenCAEntry("12", intItem(i), intCA(i))
                    scr.Type("txtCAExpenditureAddition", {"96000", "0"}(i))
                    scr.Press("tlbBsForm_ToolBarbtnSaveNNew_Click")
                End Using
            End If
        Next
        Using scr As Screen = OpenItemTransfer("12", intItem(0), intItem(1), intCA(0), intCA(1))
            scr.Type("txtCVQualifying", "12000")
            scr.Type("txtExpenditure", "12000")
            scr.Type("txtResidual", "12000")
            scr.Press("tlbBsForm_ToolBarbtnSaveNNew_Click")
            Assert.True(scr.Messages.Count = 0, String.Join(" | ", scr.Messages))
        End Using
        Using scr As Screen = OpenCAItem(New FinDefTax.Trx_AR_HirePurchase, "12", intItem(2), intCA(2))
            scr.Type("txtPrincipleQualifying", "15000")
            scr.Press("tlbBsForm_ToolBarbtnSaveNNew_Click")
            Assert.True(scr.Messages.Count = 0, String.Join(" | ", scr.Messages))
        End Using

        Dim decIA() As Decimal = {19200D, 0D, 3000D}
        Dim decAA() As Decimal = {11760D, 1680D, 3000D}
        Dim dtSchedule As DataTable = db.Query("EXEC Finproc_Rpt_AR_ScheduleCapitalAllowances_V2 @p0, '12', @p1, NULL, @p2, '9999999999', '9999999999', '9999999999'",
                                               AssetDatabase.FiscalYear, CStr(AssetDatabase.CompanyID), CStr(intSource))
        For i As Integer = 0 To 2
            ' The saved CA entries opened from the summary, the lorry's (none saved) chosen.
            Using scr As Screen = If(i < 2, New Screen(New FinDefTax.Trx_AR_CAEntry), OpenCAEntry("12", intItem(i), intCA(i)))
                If i < 2 Then
                    Dim dgvData As DataGridView = CType(scr.Control("dgvSummary"), DrateTix.FMerge_DataGridView_Ext).dgvData
                    Dim objEntry As Object = db.Query("SELECT Fin_AR_CAEntry_Code FROM Trx_AR_CAEntry_Main WHERE Fin_AR_CAItem_Code = @p0", intCA(i)).Rows(0)(0)
                    dgvData.CurrentCell = dgvData.Rows.Cast(Of DataGridViewRow).Single(Function(r) r.Cells("Fin_AR_CAEntry_Code").Value.Equals(objEntry)).Cells.Cast(Of DataGridViewCell).First(Function(c) c.Visible)
                    scr.Press("dgvSummary_DoubleClick")
                End If
                Assert.Equal(decIA(i), scr.Amount("txtCAIA"))
                Assert.Equal(decAA(i), scr.Amount("txtCAAA"))
            End Using
            Dim drItem As DataRow = dtSchedule.Select("CAItemCode = 'CA-" & sCodes(i) & "'").Single
            Assert.Equal({decIA(i), decAA(i)}, {CDec(drItem("InitialAllowance")), CDec(drItem("AnnualAllowance"))})
        Next
        Using scr As Screen = OpenUtilisation("12", intSource)
            Assert.Equal(22200D, scr.Amount("txtIA"))
            Assert.Equal(16440D, scr.Amount("txtAA"))
        End Using

        Using scr As Screen = OpenDisposal("12", intItem(1), intCA(1))
            scr.Type("txtCostQualifying", "12000")
            scr.Type("txtDisposalProceedQualifying", "9000")
            scr.Press("tlbBsForm_ToolBarbtnSaveNNew_Click")
            Assert.True(scr.Messages.Count = 0, String.Join(" | ", scr.Messages))
        End Using
        Dim drSold As DataRow = db.Query("EXEC Finproc_Rpt_AR_ScheduleCapitalAllowances_V2 @p0, '12', @p1, @p2",
                                         AssetDatabase.FiscalYear, CStr(AssetDatabase.CompanyID), intCA(1)).Rows.Cast(Of DataRow).Single
        Assert.Equal({0D, 0D, 0D}, {CDec(drSold("QECF")), CDec(drSold("AnnualAllowance")), CDec(drSold("RECF"))})
        Assert.DoesNotContain(drSold.ItemArray.OfType(Of Decimal), Function(d) d < 0)
    End Sub
End Class
