Imports Xunit

''' <summary>
''' Year End (clsYearEnd.ProcessYearEnd, Finproc_YearEnd_Summary) carries the closing balances of the timing
''' differences and of the non-business income into the next year, where their screens bring them forward.
''' Worked example (company 1, by month, 2026 closed into 2027):
'''   deferred income, source 1: period 1 closing 4,000, period 12 closing 3,200; source 2: period 6 closing 1,000.
'''     2027 balance b/f: 3,200 and 1,000 (each key's last row, not 4,000 + 3,200), by month in period 1 and by year.
'''   non-business income, source 1: period 12 income 40,000, closing 5,000 (receivable). 2027 balance b/f 5,000;
'''     period 1 income 10,000, closing 0: the computation adds 5,000 + 10,000 - 0 = 15,000.
'''   2027 deferred income, source 1, period 1 closing 2,500: movement -700; Deferred Taxation Movement -4,200 to -3,500.
'''   2026 period 12 closing of source 1 changed to 2,000, Year End of 2026 run again: 2,000 and 1,000, once.
'''   Year End of 2027: source 2, left alone in 2027, opens 2028 with its 2026 closing, 1,000; source 1 with 2,500; the
'''     Deferred Taxation Movement of 2028 opens at -(2,500 + 1,000).
''' </summary>
Public Class YearEndCarryForwardTests
    Implements IClassFixture(Of TaxDatabaseFixture)

    Private ReadOnly db As TaxDatabase

    Public Sub New(ByVal fx As TaxDatabaseFixture)
        db = fx.Database
        db.Execute(New Resources.ResourceManager("DatabasePatch.Resources", GetType(DatabasePatch.clsConnection).Assembly).GetString("Finproc_YearEnd_Summary"))
    End Sub

    Private Sub EnterDeferredIncome(ByVal sPeriod As String, ByVal sBizSource As String, ByVal sClosing As String)
        Using scr As New Screen(New FinDefTax.Trx_AR_DeferredIncomeTD)
            Choose(scr, sPeriod, sBizSource, AccountDeferredIncomeTD, True)
            Fill(scr, "txtClosingBalance", sClosing)
            SaveNew(scr)
            Assert.Empty(scr.Messages)
        End Using
    End Sub

    Private Function DeferredIncomeBF(ByVal sPeriod As String, ByVal sBizSource As String) As Decimal
        Using scr As New Screen(New FinDefTax.Trx_AR_DeferredIncomeTD)
            Choose(scr, sPeriod, sBizSource, AccountDeferredIncomeTD, True)
            Return scr.Amount("txtBalanceBF")
        End Using
    End Function

    ''' <summary>Year End as the wizard's Process runs it, working in the new year.</summary>
    Private Sub YearEnd(ByVal sNewYear As String)
        Using scr As New Screen(New FinDefTax.T_YearEnd)
            Assert.Equal(sNewYear, scr.Control("txtFiscalYear").Text)
            scr.Run(Sub() Call New FinDefTax.clsYearEnd().ProcessYearEnd(CType(scr.Form, FinDefTax.T_YearEnd)))
            Assert.Equal({"The process has been completed."}, scr.Messages.ToArray)
        End Using
        Assert.Equal(sNewYear, TaxDatabase.ProgramGlobal("gCurrentYear"))
    End Sub

    ''' <summary>The computation of chargeable income of 2027 period 1, every business source, as its report calls it.</summary>
    Private Shared Function Computation() As DataTable
        Return FinDefTax.clsConnection.gf_ExecuteStoredProcedureDataSet(Data.CommandType.StoredProcedure, "Finproc_Rpt_AR_ComputationIncome",
            New SqlClient.SqlParameter("@sYear", "2027"), New SqlClient.SqlParameter("@sPeriod", "1"), New SqlClient.SqlParameter("@sCompanyID", CStr(TaxDatabase.CompanyID)),
            New SqlClient.SqlParameter("@Fin_AR_BizSource_Code", 0), New SqlClient.SqlParameter("@bReturnResult", True)).Tables(0)
    End Function

    <Fact>
    Public Sub YearEnd_TheClosingBalancesOpenTheNextYearAndARunAgainReplacesThem()
        Try
            EnterDeferredIncome("1", "1", "4000")
            EnterDeferredIncome("12", "1", "3200")
            EnterDeferredIncome("6", "2", "1000")
            Using scr As New Screen(New FinDefTax.Trx_AR_NonBusinessIncome)
                Choose(scr, "12", "1", AccountNonBusinessIncome, True)
                Fill(scr, "txtCurrent", "40000", "txtClosingBalance", "5000")
                SaveNew(scr)
            End Using

            YearEnd("2027")

            Assert.Equal({3200D, 1000D}, {DeferredIncomeBF("1", "1"), DeferredIncomeBF("1", "2")})
            Using scr As New Screen(New FinDefTax.Trx_AR_NonBusinessIncome)
                Choose(scr, "1", "1", AccountNonBusinessIncome, True)
                Assert.Equal(5000D, scr.Amount("txtBalanceBF"))
                Fill(scr, "txtCurrent", "10000", "txtClosingBalance", "0")
                SaveNew(scr)
            End Using
            Dim dtComputation As DataTable = Computation()
            Assert.Equal(15000D, CDec(dtComputation.Select("Description = 'Add: Non-business income'").Single()("Amount")))
            ' 2027's deferred income of source 1 closes at 2,500: the computation's movement is 2,500 - 3,200 = -700, and the
            ' Deferred Taxation Movement opens at -(3,200 + 1,000) and closes at -(2,500 + 1,000), source 2 carried as it was.
            EnterDeferredIncome("1", "1", "2500")
            dtComputation = Computation()
            Assert.Equal(-700D, CDec(dtComputation.Select("Description = 'Add / (less): Movement in deferred income'").Single()("Amount")))
            Dim drDeferred As DataRow = db.Query("EXEC Finproc_Rpt_AR_ScheduleP1 '2027', '1', '1', 0, 1").Select("Seq = 4").Single
            Assert.Equal({-4200D, -3500D}, {CDec(drDeferred("OpeningDifference")), CDec(drDeferred("ClosingDifference"))})
            ' A yearly company's screen stands on the year's last period and reads the same row.
            TaxDatabase.ProgramGlobal("gTransactionYearType") = "YEAR"
            Assert.Equal(3200D, DeferredIncomeBF("12", "1"))
            TaxDatabase.ProgramGlobal("gTransactionYearType") = "MONTH"

            ' Back in 2026, a changed closing balance, and the year's Year End run again with the same parameters.
            TaxDatabase.ProgramGlobal("gCurrentYear") = TaxDatabase.FiscalYear
            Using scr As New Screen(New FinDefTax.Trx_AR_DeferredIncomeTD)
                ' The closed year's list shows its three entries, not its period-99 rows.
                Assert.Equal(3, scr.SummaryRows)
            End Using
            EnterDeferredIncome("12", "1", "2000")
            db.Execute("EXEC Finproc_YearEnd_Summary '1', '2026', '2027', 0, 500000, 24, 500000, 24, 24, 70, 70, 70")
            TaxDatabase.ProgramGlobal("gCurrentYear") = "2027"
            Assert.Equal({2000D, 1000D}, {DeferredIncomeBF("1", "1"), DeferredIncomeBF("1", "2")})
            Assert.Equal(2, db.Query("SELECT * FROM Trx_AR_DeferredIncomeTD WHERE FiscalYear = '2026' AND FiscalMonth = '99'").Rows.Count)

            YearEnd("2028")
            Assert.Equal({2500D, 1000D}, {DeferredIncomeBF("1", "1"), DeferredIncomeBF("1", "2")})
            drDeferred = db.Query("EXEC Finproc_Rpt_AR_ScheduleP1 '2028', '1', '1', 0, 1").Select("Seq = 4").Single
            Assert.Equal(-3500D, CDec(drDeferred("OpeningDifference")))
        Finally
            TaxDatabase.ProgramGlobal("gCurrentYear") = TaxDatabase.FiscalYear
            TaxDatabase.ProgramGlobal("gTransactionYearType") = "MONTH"
        End Try
    End Sub
End Class
