Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' A transfer moving cost and capital allowances from one asset item (and CA item) to another.
''' Worked example: VAN1 and VAN2 (hire purchase), CA class "Motor vehicles" (initial 20%, annual 20%):
'''   period 1: VAN1 cost 80,000 and CA addition 80,000: IA 16,000, AA round(1/12 x 16,000) = 1,333;
'''     VAN2 cost 10,000 and CA addition 10,000: IA 2,000, AA round(1/12 x 2,000) = 167.
'''   period 2: VAN1 moves to VAN2 cost 80,000, expenditure 80,000, residual 80,000 - 16,000 - 1,333 = 62,667.
'''   entry screens, period 2: VAN1 transfer -80,000 (cost carried forward 0), VAN2 +80,000 (90,000).
'''   CA entry, period 3: VAN1 brings forward nothing (80,000 - 80,000; 80,000 - 62,667 - 17,333 claimed);
'''     VAN2 expenditure 90,000; residual 10,000 + 62,667 less IA 2,000 and AA 167 + (round(2/12 x 18,000)
'''     - 167 = 2,833) = 67,667.
''' </summary>
<Collection("Asset register")>
Public Class TransferTests
    Implements IDisposable
    Private ReadOnly db As AssetDatabase

    Public Sub New(ByVal fixture As AssetDatabaseFixture)
        db = fixture.Database
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        AssetDatabase.BackOnTheSharedCompany()
    End Sub

    <Fact>
    Public Sub TransferMovesCostAndAllowancesBetweenItems()
        Dim intCA1, intCA2 As Integer
        Dim intVan1 As Integer = db.AddItem("VAN1", "FINTYPE2", 20, 2, intCA1)
        Dim intVan2 As Integer = db.AddItem("VAN2", "FINTYPE2", 20, 2, intCA2)
        Using scr As Screen = OpenEntry("1", intVan1)
            scr.Type("txtACVQualifyingAddition", "80000")
            scr.Press("tlbBsForm_ToolBarbtnSaveNNew_Click")
        End Using
        Using scr As Screen = OpenCAEntry("1", intVan1, intCA1)
            scr.Type("txtCAExpenditureAddition", "80000")
            Assert.Equal(16000D, scr.Amount("txtCAIA"))
            Assert.Equal(1333D, scr.Amount("txtCAAA"))
            scr.Press("tlbBsForm_ToolBarbtnSaveNNew_Click")
        End Using
        ' A transfer goes only to an item (and CA item) already in the register in the year.
        Using scr As Screen = OpenEntry("1", intVan2)
            scr.Type("txtACVQualifyingAddition", "10000")
            scr.Press("tlbBsForm_ToolBarbtnSaveNNew_Click")
        End Using
        Using scr As Screen = OpenCAEntry("1", intVan2, intCA2)
            scr.Type("txtCAExpenditureAddition", "10000")
            scr.Press("tlbBsForm_ToolBarbtnSaveNNew_Click")
        End Using

        Using scr As Screen = OpenItemTransfer("2", intVan1, intVan2, intCA1, intCA2)
            scr.Type("txtCVQualifying", "80000")
            scr.Type("txtExpenditure", "80000")
            scr.Type("txtResidual", "62667")
            scr.Press("tlbBsForm_ToolBarbtnSaveNNew_Click")
            Assert.True(scr.Messages.Count = 0, String.Join(" | ", scr.Messages))
            Assert.Equal(1, db.Query("SELECT Fin_AR_Trsf_Code FROM Trx_AR_Transfer_Main WHERE CompanyID = @p0", AssetDatabase.CompanyID).Rows.Count)
        End Using

        Using scr As Screen = OpenEntry("2", intVan1)
            Assert.Equal(-80000D, scr.Amount("txtACVQualifyingTransfer"))
            Assert.Equal(0D, scr.Amount("txtACVQualifyingBalCF"))
        End Using
        Using scr As Screen = OpenEntry("2", intVan2)
            Assert.Equal(80000D, scr.Amount("txtACVQualifyingTransfer"))
            Assert.Equal(90000D, scr.Amount("txtACVQualifyingBalCF"))
        End Using
        Using scr As Screen = OpenCAEntry("3", intVan1, intCA1)
            Assert.Equal(0D, scr.Amount("txtCAExpdentireBalBf"))
            Assert.Equal(0D, scr.Amount("txtCAResidualBalBf"))
        End Using
        Using scr As Screen = OpenCAEntry("3", intVan2, intCA2)
            Assert.Equal(90000D, scr.Amount("txtCAExpdentireBalBf"))
            Assert.Equal(67667D, scr.Amount("txtCAResidualBalBf"))
        End Using
    End Sub

    ''' <summary>Types a transfer's qualifying cost (the expenditure follows it) and residual and presses Save And New: the
    ''' error the screen marks on the expenditure or the residual, "" once saved.</summary>
    Private Shared Function Save(ByVal scr As Screen, ByVal sCost As String, ByVal sResidual As String) As String
        scr.Type("txtCVQualifying", sCost)
        scr.Type("txtResidual", sResidual)
        scr.Press("tlbBsForm_ToolBarbtnSaveNNew_Click")
        Return scr.ErrorOn("txtExpenditure") & scr.ErrorOn("txtResidual")
    End Function

    ''' <summary>The transfer screen on the first transfer of its summary, opened as a double-click on it does.</summary>
    Private Shared Function Reopened() As Screen
        Dim scr As New Screen(New FinDefTax.Trx_AR_Transfer)
        Dim dgvData As DataGridView = CType(scr.Control("dgvSummary"), DrateTix.FMerge_DataGridView_Ext).dgvData
        dgvData.CurrentCell = dgvData.Rows(0).Cells.Cast(Of DataGridViewCell).First(Function(c) c.Visible)
        scr.Press("dgvSummary_DoubleClick")
        Return scr
    End Function

    ''' <summary>
    ''' After a Year End the transfer screen lets a CA item give up what it holds, net of every transfer out.
    ''' Worked example (a company by period of its own, class "Plant and machinery", initial 20%, annual 14%):
    '''   2026 period 12: CAMILL1 80,000, of which 10,000 (residual 10,000) moved to CAMILL2; IA 16,000, AA 14% x 70,000
    '''     = 9,800.
    '''   2027: CAMILL1 holds 80,000 - 10,000 = 70,000, residual 70,000 - 16,000 - 9,800 = 44,200. A new transfer of 70,001,
    '''     or of 70,000 with residual 44,201, is refused; 70,000 / 44,200 is saved. Reopened, the record may be up to what the
    '''     item holds before it, 70,000: 70,001 is refused, 5,000 saved, then 70,000 saved again.
    ''' </summary>
    <Fact>
    Public Sub TransferAfterAYearEndIsCheckedAgainstWhatTheItemHolds()
        Dim intCompany, intCA1, intCA2 As Integer
        Dim intSource As Integer = NewCompany(db, "PERIOD", intCompany)
        Dim intMill1 As Integer = BoughtItem(db, "CAMILL1", intCompany, intSource, "12", "80000", intCA1)
        Dim intMill2 As Integer = BoughtItem(db, "CAMILL2", intCompany, intSource, "12", "0", intCA2)
        Using scr As Screen = OpenItemTransfer("12", intMill1, intMill2, intCA1, intCA2)
            Assert.Equal("", Save(scr, "10000", "10000"))
            Assert.Empty(scr.Messages)
        End Using
        db.YearEnd(intCompany, 2026)
        ' A transfer goes only to an item with entries in the year.
        Using scr As Screen = OpenEntry("1", intMill2)
            scr.Press("tlbBsForm_ToolBarbtnSaveNNew_Click")
        End Using
        Using scr As Screen = OpenCAEntry("1", intMill2, intCA2)
            scr.Press("tlbBsForm_ToolBarbtnSaveNNew_Click")
        End Using

        Dim sRefused As String = FinDefTax.clsError.resourcesError.GetString("InvalidTransfer")
        Using scr As Screen = OpenItemTransfer("1", intMill1, intMill2, intCA1, intCA2)
            Assert.Equal(sRefused, Save(scr, "70001", "44200"))
            Assert.Equal(sRefused, Save(scr, "70000", "44201"))
            Assert.Equal("", Save(scr, "70000", "44200"))
        End Using
        Using scr As Screen = Reopened()
            Assert.Equal(70000D, scr.Amount("txtCVQualifying"))
            Assert.Equal(sRefused, Save(scr, "70001", "44200"))
            Assert.Equal("", Save(scr, "5000", "44200"))
        End Using
        Using scr As Screen = Reopened()
            Assert.Equal(5000D, scr.Amount("txtCVQualifying"))
            Assert.Equal("", Save(scr, "70000", "44200"))
        End Using
        Assert.Equal(70000D, CDec(db.Query("SELECT SUM(B.CVAmt) FROM Trx_AR_Transfer_Main A INNER JOIN Trx_AR_Transfer_Detail B ON A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " &
                                           "WHERE A.CompanyID = @p0 AND A.FiscalYear = '2027' AND B.DataType = 'QUALIFYING'", intCompany).Rows(0)(0)))
    End Sub
End Class
