Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The old-generation screens the program reaches: the disposal screen the work-flow wizard opens
''' (Trx_BalancingAllowanceCharges with clsBalancingAllowanceCharges) and the qualifying / non-qualifying
''' master's depreciation by percentage (M_QualifyingAndNon with M_Percent), and the Easy Guide's main
''' categories (M_MainCategory) and capital allowance data entry (Trx_TaxWrittenDown).
''' </summary>
Public Class OldScreensTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of the class for every test, so each test gets its own
    ''' BaseDatabase here, set up by the constructor and released by Dispose.
    ''' </summary>
    Private ReadOnly dbOld As New BaseDatabase

    ''' <summary>
    ''' The base database with what the patch program leaves before these screens run (its audit-trail table, previous-year
    ''' procedure and tax-written-down brought-forward computation), one company by period (the twelve periods of 2026), one main category with its
    ''' sub-category; the program's globals point at them.
    ''' </summary>
    Public Sub New()
        ' Each GetString returns one of the patch assembly's SQL scripts, which Query runs. They
        ' are installed before any row is inserted or any screen is made.
        Dim rm As New Resources.ResourceManager("DatabasePatch.Resources", GetType(DatabasePatch.clsConnection).Assembly)
        dbOld.Query(rm.GetString("Movement_prevFiscalYear"))
        dbOld.Query(rm.GetString("Sys_Audit_Trial"))
        dbOld.Query(rm.GetString("Finproc_Trx_TaxWrittenDown_Computation"))
        ' The globals are static and outlive a test, so every test sets them again. The company ID
        ' 1 and the year 2026 match the rows inserted below.
        BaseDatabase.ProgramGlobal("gCompanyID") = "1"
        BaseDatabase.ProgramGlobal("gCurrentYear") = "2026"
        BaseDatabase.ProgramGlobal("gTransactionYearType") = "PERIOD"
        BaseDatabase.ProgramGlobal("gLoginName") = "ADMIN"
        ' The depreciation globals mirror the profile row inserted below: DepValue1 and DepValue2
        ' are 1, DepAsset is 1 and DepDisposal is 0.
        BaseDatabase.ProgramGlobal("gDepValue1") = 1.0
        BaseDatabase.ProgramGlobal("gDepValue2") = 1.0
        BaseDatabase.ProgramGlobal("gDepAsset") = True
        BaseDatabase.ProgramGlobal("gDepDisposal") = False
        FinDefTax.clsData.UserGroupId = 2
        FinDefTax.clsError.resourcesError.InitializeResources()
        BaseDatabase.ProgramGlobal("gclsError") = New FinDefTax.clsError
        BaseDatabase.ProgramGlobal("gclsHistoricalAdjPeriod") = New FinDefTax.clsHistoricalAdjPeriod

        ' CompanyID is not given here. gCompanyID and the rows below use 1, the ID this first
        ' profile row is relied on to get.
        dbOld.Query("INSERT INTO M_CompanyProfile (CompanyName, CurrentYear, ParameterID, CAValue1, CAValue2, DepValue1, DepValue2, DepAsset, DepDisposal) " &
                    "VALUES ('Old Screens Sdn Bhd', '2026', 'PERIOD', 1, 1, 1, 1, 1, 0)")
        dbOld.Query("INSERT INTO M_Year (CompanyID, FiscalYear) VALUES (1, '2026')")
        ' Quater is (month + 2) \ 3, so months 1 to 3 give 1 and month 12 gives 14 \ 3 = 4.
        ' EndDate is the first of the next month less a day, so February gives 2026-02-28.
        For intMonth As Integer = 1 To 12
            dbOld.Query(String.Format("INSERT INTO M_Period (CompanyID, FiscalYear, FiscalMonth, Quater, StartDate, EndDate) VALUES (1, '2026', '{0}', '{1}', '{2:yyyy-MM-dd}', '{3:yyyy-MM-dd}')",
                                      intMonth, (intMonth + 2) \ 3, New Date(2026, intMonth, 1), New Date(2026, intMonth, 1).AddMonths(1).AddDays(-1)))
        Next
        ' The category takes no explicit ID. The sub category below points at CategoryID 1, and
        ' the tests find the sub category as SubCategoryID 1.
        dbOld.Query("INSERT INTO M_MainCategory (CompanyID, Description) VALUES (1, 'Plant and machinery')")
        ' Machinery's 10 % rate and FINTYPE2 financing code are what the depreciation and import
        ' tests expect to see.
        dbOld.Query("INSERT INTO M_SubCategory (CompanyID, CategoryID, Description, TypeOfFinancingCode, DepreciationRatePercentage, DepreciationRateDenominator, " &
                    "DepreciationRateNumerator, ThresholdAmount, UseThreshold, RestrictCarryForward, NetBookValueRestriction, NetBookValueRestrictionType, NetBookValueRestrictionAmt) " &
                    "VALUES (1, 1, 'Machinery', 'FINTYPE2', 10, 0, 0, 0, 0, 0, 0, '', 0)")
    End Sub

    ''' <summary>
    ''' Called by xUnit after each test, so no database outlives its test.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        dbOld.Dispose()
    End Sub

    ''' <summary>
    ''' Every toolbar click in these tests goes through here, inside scr.Run like any other touch of
    ''' the form.
    ''' </summary>
    Private Shared Sub Click(ByVal scr As Screen, ByVal sStrip As String, ByVal sButton As String)
        scr.Run(Sub()
                    CType(scr.Control(sStrip), ToolStrip).Items(sButton).PerformClick()
                    ' DoEvents lets messages posted by the click's handler run before the caller
                    ' asserts.
                    Application.DoEvents()
                End Sub)
    End Sub


    ''' <summary>Double-clicks the summary row whose column holds the value (opens it on the entry tab).</summary>
    Private Shared Sub OpenRow(ByVal scr As Screen, ByVal sGrid As String, ByVal sColumn As String, ByVal sValue As String)
        Dim dgSummary As DataGridView = CType(scr.Control(sGrid), DataGridView)
        ' First throws when no row holds the value, so a missing row fails the test at this point.
        Dim rowOpen As DataGridViewRow = dgSummary.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(sColumn).Value) = sValue)
        scr.Run(Sub()
                    ' A DataGridView refuses an invisible cell as the current cell, so the first
                    ' visible cell of the row is taken.
                    dgSummary.CurrentCell = rowOpen.Cells.Cast(Of DataGridViewCell).First(Function(c) c.Visible)
                    ' OnCellDoubleClick is protected, so it is reached by reflection. The event
                    ' arguments use the current cell's column so that handler and current cell
                    ' agree.
                    GetType(DataGridView).GetMethod("OnCellDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(dgSummary, {New DataGridViewCellEventArgs(dgSummary.CurrentCell.ColumnIndex, rowOpen.Index)})
                    Application.DoEvents()
                End Sub)
    End Sub

    ''' <summary>
    ''' Constructor's category plus two new ones; one edit must replace its row rather than add one.
    ''' </summary>
    <Fact>
    Public Sub MainCategory_TwoEnteredOneEdited_BlankAndDuplicateRefused()
        Using scr As New Screen(New FinDefTax.M_MainCategory)
            For Each sDescription As String In {"Motor vehicles", "Office equipment"}
                Click(scr, "tsMainCategory", "NewToolStripButton")
                scr.Type("txtItemDescription", sDescription)
                Click(scr, "tsMainCategory", "SaveToolStripButton")
            Next
            ' Reopens "Motor vehicles" on the entry tab. The save that follows edits that row in
            ' place.
            OpenRow(scr, "dgMainCategory", "Description", "Motor vehicles")
            Assert.Equal("Motor vehicles", scr.Control("txtItemDescription").Text)
            scr.Type("txtItemDescription", "Motor vehicles and lorries")
            Click(scr, "tsMainCategory", "SaveToolStripButton")

            ' A blank description, and one another category has, are refused and marked on the box.
            For Each sDescription As String In {"", "Office equipment"}
                ' New clears the entry before each refused description is typed.
                Click(scr, "tsMainCategory", "NewToolStripButton")
                scr.Type("txtItemDescription", sDescription)
                Click(scr, "tsMainCategory", "SaveToolStripButton")
                Assert.NotEqual("", scr.ErrorOn("txtItemDescription"))
            Next
            ' The refusals show only as error marks, never as message boxes.
            Assert.Empty(scr.Messages)
        End Using

        ' Three rows: the edited name replaced the old one, and neither refused entry was kept.
        Dim dtSaved As DataTable = dbOld.Query("SELECT Description FROM M_MainCategory WHERE CompanyID = 1 ORDER BY Description")
        Assert.Equal({"Motor vehicles and lorries", "Office equipment", "Plant and machinery"}, dtSaved.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Description"))).ToArray)
    End Sub

    ''' <summary>
    ''' Two periods entered in order, then period 1 changed and period 2 read back for its
    ''' brought-forward figures.
    ''' </summary>
    <Fact>
    Public Sub TaxWrittenDown_TwoPeriodsEnteredOneEdited_EarlierPeriodsBroughtForward()
        Using scr As New Screen(New FinDefTax.Trx_TaxWrittenDown)
            Dim cmbPeriod As ComboBox = CType(scr.Control("cmbPeriod"), ComboBox)
            ' The entry tab opens on the period after the last one saved: 1, then 2.
            scr.Run(Sub() CType(scr.Control("tabTaxWrittenDown"), TabControl).SelectedIndex = 1)
            ' Nothing has been saved yet, so the entry tab starts at period 1.
            Assert.Equal("1", CStr(cmbPeriod.SelectedValue))
            scr.Type("txtQualiHistoricalAdj", "200")
            scr.Type("txtQualiAdditions", "1000")
            scr.Type("txtResidualAdditions", "500")
            scr.Type("txtResidualIA", "100")
            Click(scr, "tsTaxWrittenDown", "SaveToolStripButton")
            ' Reselecting the entry tab after the save is what moves the period on to 2.
            scr.Run(Sub() CType(scr.Control("tabTaxWrittenDown"), TabControl).SelectedIndex = 1)
            Assert.Equal("2", CStr(cmbPeriod.SelectedValue))
            scr.Type("txtQualiAdditions", "300")
            scr.Type("txtQualiDisposal", "50")
            Click(scr, "tsTaxWrittenDown", "SaveToolStripButton")

            OpenRow(scr, "dgTaxWrittenDown", "FiscalMonth", "1")
            Assert.Equal(1000D, scr.Amount("txtQualiAdditions"))
            ' Raises period 1's additions from 1,000 to 1,200. The brought-forward figures of
            ' period 2 below depend on this edit.
            scr.Type("txtQualiAdditions", "1200")
            Click(scr, "tsTaxWrittenDown", "SaveToolStripButton")

            ' Period 2 adds to what period 1 brings: additions 1,200 + 300; qualifying balance 1,500 - 50 (period
            ' 1's historical adjustment stays in its own period); residual 500 - 100 of initial allowance.
            OpenRow(scr, "dgTaxWrittenDown", "FiscalMonth", "2")
            Assert.Equal(1200D, scr.Amount("txtBFQualiAdditions"))
            Assert.Equal(1500D, scr.Amount("txtTotQualiAdditions"))
            Assert.Equal(1450D, scr.Amount("txtQualiGroupTot2"))
            Assert.Equal(400D, scr.Amount("txtResidualGrandTot3"))
            ' A period with nothing saved shows none of the amounts of the period shown before it.
            scr.Run(Sub() cmbPeriod.SelectedValue = "1")
            scr.Run(Sub() cmbPeriod.SelectedValue = "3")
            Assert.Equal(0D, scr.Amount("txtQualiHistoricalAdj"))

            ' Without a period nothing is saved.
            scr.Run(Sub() cmbPeriod.SelectedIndex = -1)
            ' With no period chosen the save does nothing and shows no message.
            Click(scr, "tsTaxWrittenDown", "SaveToolStripButton")
            Assert.Empty(scr.Messages)
        End Using

        ' Each saved period keeps an EXPENDITURE and a RESIDUAL row. Period 2's residual row is
        ' all zeros, period 1's edit shows as 1200, and periods 3 and later have none.
        Dim dtSaved As DataTable = dbOld.Query("SELECT FiscalMonth, DataType, HistoricalAdjustment, Additions, Disposal, InitialAllowance FROM Trx_TaxWrittenDown ORDER BY FiscalMonth, DataType")
        Assert.Equal({"1 EXPENDITURE 200 1200 0 0", "1 RESIDUAL 0 500 0 100", "2 EXPENDITURE 0 300 50 0", "2 RESIDUAL 0 0 0 0"},
                     dtSaved.Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r("FiscalMonth"), r("DataType"), CDec(r("HistoricalAdjustment")).ToString("0"),
                                                                                  CDec(r("Additions")).ToString("0"), CDec(r("Disposal")).ToString("0"), CDec(r("InitialAllowance")).ToString("0"))).ToArray)
    End Sub

    ''' <summary>
    ''' Balancing charge on a disposal: proceeds over the tax written down value, capped at the
    ''' allowances given (cost less written down value).
    ''' </summary>
    <Fact>
    Public Sub Disposal_BalancingChargeLimitedToAllowancesGiven_SavedIntoTheMovement()
        Using scr As New Screen(New FinDefTax.Trx_BalancingAllowanceCharges)
            scr.Run(Sub() CType(scr.Control("tabBalanceAllowanceCharges"), TabControl).SelectedIndex = 1)
            ' A box tagged with its column takes typed text: the column's MaxLength is -1 (not known) after Load.
            Assert.True(CType(scr.Control("txtItemDesc"), TextBox).MaxLength > 0)
            ' Index 0 is the constructor's only sub category, Machinery.
            scr.Run(Sub() CType(scr.Control("cmbCatOfAsset"), ComboBox).SelectedIndex = 0)
            scr.Run(Sub() CType(scr.Control("cmbPeriod"), ComboBox).SelectedValue = "3")
            scr.Type("cmbItemDesc", "Lathe")
            ' Cost 1,000 with 400 depreciated; tax written down value 600, so 400 of allowances given.
            scr.Type("txtQualiCost", "1000")
            scr.Type("txtQualiAccDepreciation", "400")
            scr.Type("txtQualiNotional", "0")
            scr.Type("txtQualiTWDV", "600")
            ' Sold for 1,200: 600 over the written down value, charged only up to the 400 given.
            scr.Type("txtQualiDisposal", "1200")
            ' The Validated handler is what recomputes the derived boxes from the typed amounts.
            scr.Press("txtQualiAccDepreciation_Validated")
            ' 1,000 - 600 = 400 of allowances; 1,200 - 600 = 600 over the written down value; the
            ' charge is the smaller, 400.
            Assert.Equal(400D, scr.Amount("txtQualiCapitalAllowance"))
            Assert.Equal(400D, scr.Amount("txtBABC"))
            Assert.Equal(600D, scr.Amount("txtQualiGainLoss"))
            ' Sold for 900: a balancing charge of 300.
            scr.Type("txtQualiDisposal", "900")
            scr.Press("txtQualiAccDepreciation_Validated")
            ' 900 - 600 = 300, below the 400 cap, so all of it is charged.
            Assert.Equal(300D, scr.Amount("txtBABC"))

            Click(scr, "tsBalAllChanges", "SaveToolStripButton")
            Assert.Empty(scr.Messages)
        End Using

        ' The detail keeps the last proceeds entered, 900, not the first 1,200.
        Dim dtDetail As DataTable = dbOld.Query("SELECT DisposalProceed, Cost, TWDV FROM Trx_BalanceAllowanceCharges_Details WHERE FiscalMonth = '3' AND DataType = 'QUALIFYING'")
        Assert.Equal(900D, CDec(dtDetail.Rows(0)("DisposalProceed")))
        ' The disposal reaches the movement as two QUALIFYING rows: AP takes the 400 of
        ' depreciation and CSR the 1,000 of cost. Ordering by CodeType puts AP first.
        Dim dtMovement As DataTable = dbOld.Query("SELECT CodeType, Disposal FROM M_QualifyingAndNon_Main WHERE FiscalMonth = '3' AND DataType = 'QUALIFYING' ORDER BY CodeType")
        Assert.Equal({"AP", "CSR"}, dtMovement.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("CodeType"))).ToArray)
        Assert.Equal({400D, 1000D}, dtMovement.Rows.Cast(Of DataRow).Select(Function(r) CDec(r("Disposal"))).ToArray)
    End Sub

    ''' <summary>The disposal of a lathe in March sold for the proceeds, entered on its tab and saved.</summary>
    Private Shared Sub SaveLathe(ByVal scr As Screen, ByVal sProceeds As String)
        ' Enters the same lathe as the balancing charge test, with only the proceeds varying. The
        ' caller checks Messages afterwards.
        scr.Run(Sub() CType(scr.Control("tabBalanceAllowanceCharges"), TabControl).SelectedIndex = 1)
        scr.Run(Sub() CType(scr.Control("cmbCatOfAsset"), ComboBox).SelectedIndex = 0)
        scr.Run(Sub() CType(scr.Control("cmbPeriod"), ComboBox).SelectedValue = "3")
        scr.Type("cmbItemDesc", "Lathe")
        scr.Type("txtQualiCost", "1000")
        scr.Type("txtQualiAccDepreciation", "400")
        scr.Type("txtQualiNotional", "0")
        scr.Type("txtQualiTWDV", "600")
        scr.Type("txtQualiDisposal", sProceeds)
        ' Recomputes the derived boxes before the save.
        scr.Press("txtQualiAccDepreciation_Validated")
        Click(scr, "tsBalAllChanges", "SaveToolStripButton")
    End Sub

    ''' <summary>
    ''' A Yes to the close prompt on an entry that fails the save's check must leave the form open.
    ''' </summary>
    <Fact>
    Public Sub Disposal_ClosedWithYesButNotValid_StaysOpenWithItsEntry()
        Using scr As New Screen(New FinDefTax.Trx_BalancingAllowanceCharges)
            scr.Run(Sub() CType(scr.Control("tabBalanceAllowanceCharges"), TabControl).SelectedIndex = 1)
            scr.Run(Sub() CType(scr.Control("cmbCatOfAsset"), ComboBox).SelectedIndex = 0)
            scr.Run(Sub() CType(scr.Control("cmbPeriod"), ComboBox).SelectedValue = "3")
            scr.Type("cmbItemDesc", "Lathe")
            ' More depreciation than cost: the save refuses it.
            scr.Type("txtQualiCost", "1000")
            scr.Type("txtQualiAccDepreciation", "1500")
            ' Close clicked (held pressed while its click runs, as the mouse holds it), Yes to "Save the changes?".
            Dim tsbClose As ToolStripItem = CType(scr.Control("tsBalAllChanges"), ToolStrip).Items("CloseToolStripButton")
            ' The private is_pressed field of Mono's ToolStripItem is set by reflection to mark
            ' the button as held down.
            GetType(ToolStripItem).GetField("is_pressed", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(tsbClose, True)
            ' A Windows Forms timer ticks from the message loop, so it still fires while the modal
            ' prompt runs its own loop. It then clicks the button whose text, without its &
            ' mnemonic, is Yes.
            Dim tmrYes As New Timer With {.Interval = 100}
            AddHandler tmrYes.Tick, Sub()
                                        For Each frmOpen As Form In Application.OpenForms.Cast(Of Form).ToList
                                            If frmOpen IsNot scr.Form AndAlso frmOpen.Modal Then
                                                frmOpen.Controls.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = "Yes").PerformClick()
                                            End If
                                        Next
                                    End Sub
            tmrYes.Start()
            ' PerformClick returns only after the prompt has closed and the close handler has
            ' finished.
            tsbClose.PerformClick()
            Application.DoEvents()
            ' Disposing stops the timer, so it cannot click a later dialog.
            tmrYes.Dispose()

            Assert.False(scr.Form.IsDisposed)
            Assert.Equal(1500D, scr.Amount("txtQualiAccDepreciation"))
        End Using
        ' The refused entry left no detail row behind.
        Assert.Equal(0, dbOld.Query("SELECT TrxID FROM Trx_BalanceAllowanceCharges_Details").Rows.Count)
    End Sub

    ''' <summary>
    ''' Saves, saves again with new proceeds, then deletes through the controller the form uses.
    ''' </summary>
    <Fact>
    Public Sub Disposal_EditedThenDeleted_TheDatabaseAgrees()
        Using scr As New Screen(New FinDefTax.Trx_BalancingAllowanceCharges)
            SaveLathe(scr, "900")
            ' Saved again for the same sub-category, period and item: the record is updated.
            SaveLathe(scr, "800")
            Assert.Empty(scr.Messages)
            Dim dtDetail As DataTable = dbOld.Query("SELECT SubCategoryID, DisposalProceed FROM Trx_BalanceAllowanceCharges_Details WHERE DataType = 'QUALIFYING'")
            ' Single fails if the second save added a row instead of updating the first.
            Assert.Equal(800D, CDec(Assert.Single(dtDetail.Rows.Cast(Of DataRow))("DisposalProceed")))
            Assert.Equal(1, CInt(dtDetail.Rows(0)("SubCategoryID")))

            ' The toolbar's Delete (after its Yes) through the form's controller, the record chosen on its tab.
            Dim frmDisposal As FinDefTax.Trx_BalancingAllowanceCharges = CType(scr.Form, FinDefTax.Trx_BalancingAllowanceCharges)
            scr.Run(Sub() CType(scr.Control("tabBalanceAllowanceCharges"), TabControl).SelectedIndex = 1)
            scr.Run(Sub() CType(scr.Control("cmbCatOfAsset"), ComboBox).SelectedIndex = 0)
            scr.Run(Sub() CType(scr.Control("cmbPeriod"), ComboBox).SelectedValue = "3")
            scr.Type("cmbItemDesc", "Lathe")
            Dim cmbPeriod As ComboBox = CType(scr.Control("cmbPeriod"), ComboBox)
            ' CheckTransIDSelectPeriod runs first for the same sub category, period and item, and
            ' sTrxID is read only after it, for gf_DeleteRecord. The "1" passed there matches
            ' gCompanyID.
            Dim clsDisposal As New FinDefTax.clsBalancingAllowanceCharges
            scr.Run(Sub()
                        clsDisposal.CheckTransIDSelectPeriod(frmDisposal, CType(scr.Control("cmbCatOfAsset"), ComboBox).SelectedValue, cmbPeriod.Text, "Lathe")
                        clsDisposal.gf_DeleteRecord(frmDisposal, "1", CInt(clsDisposal.sTrxID), cmbPeriod.SelectedValue, frmDisposal.Name)
                    End Sub)
            Assert.Empty(scr.Messages)
        End Using
        ' UNION ALL counts the rows of both tables together, so zero means the details and the
        ' main record are both gone.
        Assert.Equal(0, dbOld.Query("SELECT TrxID FROM Trx_BalanceAllowanceCharges_Details UNION ALL SELECT TrxID FROM Trx_BalanceAllowanceCharges_Main").Rows.Count)
    End Sub

    <Fact>
    Public Sub Disposal_Saved_TheAuditTrailHasItsYearAndPeriod()
        Using scr As New Screen(New FinDefTax.Trx_BalancingAllowanceCharges)
            SaveLathe(scr, "900")
            Assert.Empty(scr.Messages)
        End Using
        ' One Insert row for this form is expected, with the year from gCurrentYear and the period
        ' chosen on the screen.
        Dim dtAudit As DataTable = dbOld.Query("SELECT FinancialYear, FinancialPeriod FROM Sys_Audit_Trial WHERE FormName = 'Trx_BalancingAllowanceCharges' AND FormAction = 'Insert'")
        Dim rowAudit As DataRow = Assert.Single(dtAudit.Rows.Cast(Of DataRow))
        Assert.Equal({"2026", "3"}, {rowAudit("FinancialYear").ToString, rowAudit("FinancialPeriod").ToString})
    End Sub

    ''' <summary>
    ''' The percentage dialog's default comes from the sub category, and a year's depreciation is
    ''' spread over twelve periods.
    ''' </summary>
    <Fact>
    Public Sub QualifyingAndNon_DepreciationAtTheSubCategoryPercentage_SpreadOverThePeriods()
        Using scr As New Screen(New FinDefTax.M_QualifyingAndNon)
            scr.Run(Sub() CType(scr.Control("tabQualifyingAndNon"), TabControl).SelectedIndex = 1)
            scr.Run(Sub() CType(scr.Control("cmbPeriod"), ComboBox).SelectedValue = "1")
            scr.Type("txtQualiACAdditions", "12000")
            scr.Type("txtNonQualiACAdditions", "2400")
            ' These Validated handlers compute the carried-forward costs that the percentage is
            ' applied to.
            scr.Press("txtQualiACBalCF_Validated")
            scr.Press("txtNonQualiACBalCF_Validated")
            Assert.Equal(12000D, scr.Amount("txtQualiACBalCF"))

            ' "Compute Depreciation" offers the sub-category's 10 %; Compute takes it: a year's 10 % of the
            ' cost carried forward, one twelfth of it in this period.
            Dim tmrDialog As New Timer With {.Interval = 100}
            ' The handler stops the timer before clicking, so Compute is pressed only once even if
            ' the dialog stays open.
            AddHandler tmrDialog.Tick, Sub()
                                           For Each frmOpen As Form In Application.OpenForms.Cast(Of Form).ToList
                                               If frmOpen.Name = "M_Percent" Then
                                                   tmrDialog.Stop()
                                                   CType(frmOpen.Controls.Find("btnCompute", True)(0), Button).PerformClick()
                                               End If
                                           Next
                                       End Sub
            tmrDialog.Start()
            ' PerformClick returns once the M_Percent dialog has closed.
            CType(scr.Control("btnQualiPercent"), Button).PerformClick()
            tmrDialog.Dispose()
            ' 12,000 × 10 % / 12 = 100 qualifying; 2,400 × 10 % / 12 = 20 non-qualifying.
            Assert.Equal(100D, scr.Amount("txtQualiDepAdditions"))
            Assert.Equal(20D, scr.Amount("txtNonQualiDepAdditions"))
            Assert.Equal(100D, scr.Amount("txtQualiDepBalCF"))

            Click(scr, "tsQualifyingAndNon", "SaveToolStripButton")
            Assert.Empty(scr.Messages)
        End Using

        ' NONQUALIFYING sorts before QUALIFYING, so the AP additions read 20, then 100.
        Dim dtSaved As DataTable = dbOld.Query("SELECT DataType, Addition FROM M_QualifyingAndNon_Main WHERE FiscalMonth = '1' AND CodeType = 'AP' ORDER BY DataType")
        Assert.Equal({20D, 100D}, dtSaved.Rows.Cast(Of DataRow).Select(Function(r) CDec(r("Addition"))).ToArray)
    End Sub
End Class
