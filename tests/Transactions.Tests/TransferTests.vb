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
    Private ReadOnly db As AssetDatabase

    Public Sub New(ByVal fixture As AssetDatabaseFixture)
        db = fixture.Database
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
            Assert.Equal(1, db.Query("SELECT Fin_AR_Trsf_Code FROM Trx_AR_Transfer_Main").Rows.Count)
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
End Class
