Imports Xunit

''' <summary>
''' A finance lease entered on the finance-lease entry screen and its rentals on the payment screen.
''' Worked example: LEASE1 (finance lease, FINTYPE3):
'''   period 1: principal historical adjustment 10,000 and addition 60,000 (qualifying), interest in
'''     suspense addition 6,000 (qualifying): principal carried forward 10,000 + 60,000 = 70,000,
'''     interest 6,000.
'''   payment period 2, lease rental: principal 5,000 and interest 500 (qualifying): totals qualifying
'''     5,500, principal 5,000, interest 500, all 5,500.
'''   entry period 2: principal brought forward 70,000, repayment -5,000, carried forward 65,000;
'''     interest 6,000 - 500 = 5,500; total principal 65,000.
'''   with the rental deleted, period 2 carries forward 70,000 again.
''' </summary>
<Collection("Asset register")>
Public Class FinanceLeaseTests
    Private ReadOnly db As AssetDatabase

    Public Sub New(ByVal fixture As AssetDatabaseFixture)
        db = fixture.Database
    End Sub

    Private Shared Function OpenLease(ByVal sPeriod As String, ByVal intItem As Integer) As Screen
        Return OpenItem(New FinDefTax.Trx_AR_FLEntry, sPeriod, intItem)
    End Function

    Private Shared Function OpenPayment(ByVal sPeriod As String, ByVal intItem As Integer, ByVal sType As String) As Screen
        Dim scr As Screen = OpenItem(New FinDefTax.Trx_AR_FLPayment_Entry, sPeriod, intItem)
        scr.Pick("cboTypeOfPayment", sType, "ParameterID")
        Return scr
    End Function

    <Fact>
    Public Sub LeaseRentalReducesThePrincipalAndInterestCarriedForward()
        Dim intLease As Integer = db.AddItem("LEASE1", "FINTYPE3", 20, 1, 0)
        Using scr As Screen = OpenLease("1", intLease)
            scr.Type("txtPrincipleQualifyingHistAdj", "10000")
            scr.Type("txtPrincipleQualifyingAddition", "60000")
            scr.Type("txtInterestQualifyingAddition", "6000")
            Assert.Equal(70000D, scr.Amount("txtPrincipleQualifyingBalCF"))
            Assert.Equal(70000D, scr.Amount("txtPrincipleTotalBalCF"))
            Assert.Equal(6000D, scr.Amount("txtInterestQualifyingBalCF"))
            scr.Press("tlbBsForm_ToolBarbtnSaveNNew_Click")
            Assert.True(scr.Messages.Count = 0, String.Join(" | ", scr.Messages))
            Assert.Contains("LEASE1", scr.SummaryValues("Code"))
        End Using

        Using scr As Screen = OpenPayment("2", intLease, "LEASERENTAL")
            scr.Type("txtPrincipleQualifying", "5000")
            scr.Type("txtInterestQualifying", "500")
            Assert.Equal(5500D, scr.Amount("txtTotalQualifying"))
            Assert.Equal(5000D, scr.Amount("txtTotalPrinciple"))
            Assert.Equal(500D, scr.Amount("txtTotalInterest"))
            Assert.Equal(5500D, scr.Amount("txtTotal"))
            scr.Press("tlbBsForm_ToolBarbtnSaveNNew_Click")
            Assert.True(scr.Messages.Count = 0, String.Join(" | ", scr.Messages))
        End Using

        Using scr As Screen = OpenLease("2", intLease)
            Assert.Equal(70000D, scr.Amount("txtPrincipleQualifyingBalBF"))
            Assert.Equal(-5000D, scr.Amount("txtPrincipleQualifyingRepayment"))
            Assert.Equal(65000D, scr.Amount("txtPrincipleQualifyingBalCF"))
            Assert.Equal(5500D, scr.Amount("txtInterestQualifyingBalCF"))
            Assert.Equal(65000D, scr.Amount("txtPrincipleTotalBalCF"))
        End Using
        ' The period-1 entry is retrieved as saved.
        Using scr As Screen = OpenLease("1", intLease)
            Assert.Equal(10000D, scr.Amount("txtPrincipleQualifyingHistAdj"))
            Assert.Equal(60000D, scr.Amount("txtPrincipleQualifyingAddition"))
        End Using

        ' The rental retrieved as saved, then deleted.
        Using scr As Screen = OpenPayment("2", intLease, "LEASERENTAL")
            Assert.Equal(5000D, scr.Amount("txtPrincipleQualifying"))
            scr.Answer("tlbBsForm_ToolBarbtnDelete_Click", "Yes")
        End Using
        Assert.Equal(0, db.Query("SELECT Fin_AR_FLPaymentEntry_Code FROM Trx_AR_FLPayment_Entry_Main WHERE Fin_AR_Item_Code = @p0", intLease).Rows.Count)
        Using scr As Screen = OpenLease("2", intLease)
            Assert.Equal(0D, scr.Amount("txtPrincipleQualifyingRepayment"))
            Assert.Equal(70000D, scr.Amount("txtPrincipleQualifyingBalCF"))
        End Using
    End Sub
End Class
