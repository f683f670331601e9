Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The Easy Guide's rate screens of the old generation: Income Tax Rates (M_TaxRate with clsTaxRate) and
''' Rates of Capital Allowances (M_CapitalAllowance with clsCapitalAllowance), each saved and read back
''' through its own summary and entry tabs.
''' </summary>
Partial Public Class OldScreensTests

    ''' <summary>
    ''' Fills the entry tab's six rate boxes for one year. The same bound goes into both the to and
    ''' the above chargeable-income boxes, the upper rate is always 24 and txtRA always 70, so a
    ''' caller varies only the bound, the lower rate and the average.
    ''' </summary>
    Private Shared Sub TypeRates(ByVal scr As Screen, ByVal sUpTo As String, ByVal sRate As String, ByVal sAverage As String)
        scr.Type("txtToChargeIncome", sUpTo)
        scr.Type("txtFromTaxRate", sRate)
        scr.Type("txtAboveChargeIncome", sUpTo)
        scr.Type("txtAboveTaxRate", "24")
        scr.Type("txtAverageTaxRate", sAverage)
        scr.Type("txtRA", "70")
    End Sub

    ''' <summary>
    ''' One screen is kept open through a refused save, two new years and an edit of the earlier
    ''' year. The database is then read directly to see what each save left.
    ''' </summary>
    <Fact>
    Public Sub TaxRate_TwoYearsEnteredOneEdited_AYearlessSaveRefused()
        ' The company's previous year 2025 (one period) before its current year 2026.
        dbOld.Query("UPDATE M_Year SET StartDate = '2026-01-01', EndDate = '2026-12-31' WHERE CompanyID = 1")
        ' A second year, with a single period in month 12, gives the year list two entries to
        ' choose from.
        dbOld.Query("INSERT INTO M_Year (CompanyID, FiscalYear, StartDate, EndDate) VALUES (1, '2025', '2025-01-01', '2025-12-31')")
        dbOld.Query("INSERT INTO M_Period (CompanyID, FiscalYear, FiscalMonth, Quater, StartDate, EndDate) VALUES (1, '2025', '12', '4', '2025-12-01', '2025-12-31')")

        Using scr As New Screen(New FinDefTax.M_TaxRate)
            ' New leaves the year unchosen: the save is refused on the year.
            Click(scr, "tsTaxRate", "NewToolStripButton")
            scr.Type("txtFromTaxRate", "17")
            Click(scr, "tsTaxRate", "SaveToolStripButton")
            ' Only a rate was typed after New, so the year is the one thing missing. The refusal
            ' is read from the error on the year list, and the empty table shows that no row was
            ' written.
            Assert.Equal("Please select the financial year.", ErrorOn(scr, "cmbFinancialYear"))
            Assert.Equal(0, dbOld.Query("SELECT * FROM M_TaxRate").Rows.Count)

            ' Each year starts from New, so the second save must add a row rather than overwrite
            ' the first.
            For Each sYear As String In {"2025", "2026"}
                Click(scr, "tsTaxRate", "NewToolStripButton")
                scr.Run(Sub() CType(scr.Control("cmbFinancialYear"), ComboBox).SelectedValue = sYear)
                ' 2025 gets bound 600000 and rate 17, and 2026 gets 500000 and 15. Both share
                ' average 22.
                TypeRates(scr, If(sYear = "2025", "600000", "500000"), If(sYear = "2025", "17", "15"), "22")
                Click(scr, "tsTaxRate", "SaveToolStripButton")
            Next
            Assert.Equal(2, CType(scr.Control("dgTaxRate"), DataGridView).Rows.Count)

            ' 2025 opened from the summary shows what was saved; its lower rate goes to 18.
            OpenRow(scr, "dgTaxRate", "FiscalYear", "2025")
            ' Reading back 2025, not the last saved 2026, shows that opening a row loads that
            ' row's own values.
            Assert.Equal(600000D, scr.Amount("txtToChargeIncome"))
            Assert.Equal(17D, scr.Amount("txtFromTaxRate"))
            scr.Type("txtFromTaxRate", "18")
            ' This save of an opened row must update it in place: the final read still holds
            ' exactly two years.
            Click(scr, "tsTaxRate", "SaveToolStripButton")
            ' Opening 2026 after the edit shows that the year list follows the opened row and that
            ' 2025's change from 17 to 18 did not reach 2026's 15.
            OpenRow(scr, "dgTaxRate", "FiscalYear", "2026")
            Assert.Equal("2026", CType(scr.Control("cmbFinancialYear"), ComboBox).SelectedValue)
            Assert.Equal(15D, scr.Amount("txtFromTaxRate"))
            Assert.Empty(scr.Messages)
        End Using

        ' Ordered by year, so row 0 is 2025 and row 1 is 2026 below.
        Dim dtSaved As DataTable = dbOld.Query("SELECT FiscalYear, ToChargeableIncome, FromTaxRate, AboveTaxRate, AverageTaxRate, RA FROM M_TaxRate WHERE CompanyID = 1 ORDER BY FiscalYear")
        Assert.Equal({"2025", "2026"}, dtSaved.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("FiscalYear"))).ToArray)
        Assert.Equal({18D, 15D}, dtSaved.Rows.Cast(Of DataRow).Select(Function(r) CDec(r("FromTaxRate"))).ToArray)
        Assert.Equal({600000D, 500000D}, dtSaved.Rows.Cast(Of DataRow).Select(Function(r) CDec(r("ToChargeableIncome"))).ToArray)
        ' Row 1 (2026) keeps the fixed 24 and 70 from TypeRates and the average 22 it was typed
        ' with.
        Assert.Equal({24D, 22D, 70D}, {CDec(dtSaved.Rows(1)("AboveTaxRate")), CDec(dtSaved.Rows(1)("AverageTaxRate")), CDec(dtSaved.Rows(1)("RA"))})
    End Sub

    ''' <summary>
    ''' The same cycle on allowance classes: a nameless save is refused, two classes are added, and
    ''' the first is renamed and edited.
    ''' </summary>
    <Fact>
    Public Sub CapitalAllowance_TwoClassesEnteredOneEdited_ANamelessClassRefused()
        Using scr As New Screen(New FinDefTax.M_CapitalAllowance)
            Click(scr, "tsCapitalAllowance", "NewToolStripButton")
            scr.Type("txtIARate", "10")
            Click(scr, "tsCapitalAllowance", "SaveToolStripButton")
            ' A rate alone is not enough: the error sits on the name box and
            ' M_RateOfCapitalAllowance stays empty.
            Assert.Equal("Please enter the name of the class.", ErrorOn(scr, "txtNameOfClass"))
            Assert.Equal(0, dbOld.Query("SELECT * FROM M_RateOfCapitalAllowance").Rows.Count)

            ' Each entry holds the class name, the txtIARate value and the txtAARate value, in
            ' that order.
            For Each sClass() As String In {New String() {"Smart Building", "15", "5"}, New String() {"Renewable Energy Equipment", "20", "40"}}
                Click(scr, "tsCapitalAllowance", "NewToolStripButton")
                scr.Type("txtNameOfClass", sClass(0))
                scr.Type("txtIARate", sClass(1))
                scr.Type("txtAARate", sClass(2))
                Click(scr, "tsCapitalAllowance", "SaveToolStripButton")
            Next
            Assert.Equal(2, CType(scr.Control("dgCapitalAllowance"), DataGridView).Rows.Count)

            ' The first class opened from the summary shows what was saved; renamed, its annual rate goes to 6.
            OpenRow(scr, "dgCapitalAllowance", "Description", "Smart Building")
            Assert.Equal(15D, scr.Amount("txtIARate"))
            Assert.Equal(5D, scr.Amount("txtAARate"))
            ' Both the name and txtAARate change. The final read by ClassID shows the first class
            ' renamed, not a third class added.
            scr.Type("txtNameOfClass", "Smart Buildings")
            scr.Type("txtAARate", "6")
            Click(scr, "tsCapitalAllowance", "SaveToolStripButton")
            OpenRow(scr, "dgCapitalAllowance", "Description", "Renewable Energy Equipment")
            Assert.Equal(40D, scr.Amount("txtAARate"))
            Assert.Empty(scr.Messages)
        End Using

        Dim dtSaved As DataTable = dbOld.Query("SELECT ClassID, FiscalYear, Description, InitialAllowanceRate, AnnualAllowanceRate FROM M_RateOfCapitalAllowance WHERE CompanyID = 1 ORDER BY ClassID")
        Assert.Equal({"Smart Buildings", "Renewable Energy Equipment"}, dtSaved.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Description"))).ToArray)
        ' Neither class was given a year on the screen, yet both rows carry 2026, so the screen
        ' sets the year itself.
        Assert.Equal({"2026", "2026"}, dtSaved.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("FiscalYear"))).ToArray)
        Assert.Equal({15D, 20D}, dtSaved.Rows.Cast(Of DataRow).Select(Function(r) CDec(r("InitialAllowanceRate"))).ToArray)
        ' Only the first class's annual rate moved, from 5 to 6; the second keeps 40.
        Assert.Equal({6D, 40D}, dtSaved.Rows.Cast(Of DataRow).Select(Function(r) CDec(r("AnnualAllowanceRate"))).ToArray)
    End Sub
End Class
