Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The period rules of the asset-register work: a computation refused while a year end is in
''' progress (M_SystemSetting.Fin_YearEnd), and the historical-adjustment boxes (clsHistoricalAdjPeriod)
''' open only in the first period of the year and shut while the company profile locks that data.
''' </summary>
<Collection("Asset register")>
Public Class PeriodRuleTests
    Private ReadOnly db As AssetDatabase

    Public Sub New(ByVal fixture As AssetDatabaseFixture)
        db = fixture.Database
    End Sub

    <Fact>
    Public Sub ComputationRefusedDuringYearEndAndHistoricalAdjustmentOnlyInTheFirstOpenPeriod()
        Dim intItem As Integer = db.AddItem("YE1", "FINTYPE2", 10, 2, 0)
        ' The year-end flag is set for the whole system, so the Finally below clears it even when
        ' the assertion fails, keeping other tests in the "Asset register" collection from being
        ' refused.
        db.Execute("UPDATE M_SystemSetting SET Fin_YearEnd = 1")
        Try
            Dim lstMessages As List(Of String) = ComputeDepreciation("5")
            Assert.True(lstMessages.Any(Function(s) s.ToLower.Contains("year end")), String.Join(" | ", lstMessages))
        Finally
            db.Execute("UPDATE M_SystemSetting SET Fin_YearEnd = 0")
        End Try
        ' Checked only after the flag is cleared, so a failure here cannot leave the year end set.
        Assert.Equal(-1D, Charge(db, intItem, "5", "QUALIFYING"))

        ' A new clsHistoricalAdjPeriod is placed in the program global before the screen is
        ' constructed, so the screen works with a fresh instance.
        AssetDatabase.ProgramGlobal("gclsHistoricalAdjPeriod") = New FinDefTax.clsHistoricalAdjPeriod
        Using scr As New Screen(New FinDefTax.M_QualifyingAndNon)
            Dim cmbPeriod As ComboBox = CType(scr.Control("cmbPeriod"), ComboBox)
            scr.Run(Sub() CType(scr.Control("tabQualifyingAndNon"), TabControl).SelectedIndex = 1)
            ' Period 2 comes first so that the switch to period 1 below is a real change of
            ' selection.
            scr.Run(Sub() cmbPeriod.SelectedValue = "2")
            Assert.False(scr.Control("txtQualiDepHistoricalAdj").Enabled)
            scr.Run(Sub() cmbPeriod.SelectedValue = "1")
            Assert.True(scr.Control("txtQualiDepHistoricalAdj").Enabled)
            Assert.True(scr.Control("txtNonQualiDepHistoricalAdj").Enabled)

            db.Execute("UPDATE M_CompanyProfile SET QANDNONQDataLock = 1 WHERE CompanyID = @p0", AssetDatabase.CompanyID)
            Try
                ' Moving away to period 2 and back to period 1 makes the screen judge the boxes
                ' again, now with the lock set.
                scr.Run(Sub() cmbPeriod.SelectedValue = "2")
                scr.Run(Sub() cmbPeriod.SelectedValue = "1")
                Assert.False(scr.Control("txtQualiDepHistoricalAdj").Enabled)
            Finally
                db.Execute("UPDATE M_CompanyProfile SET QANDNONQDataLock = 0 WHERE CompanyID = @p0", AssetDatabase.CompanyID)
            End Try
        End Using
    End Sub
End Class
