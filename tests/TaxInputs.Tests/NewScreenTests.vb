Imports Xunit

''' <summary>
''' The screens whose form the first commit lacked and was written anew: the three temporary-difference
''' screens, group relief, the two batch deletes and the user login tool, used as a user uses them.
''' </summary>
Public Class NewScreenTests
    Implements IClassFixture(Of TaxDatabaseFixture)

    ''' <summary>
    ''' The one database the fixture built for this class. Every test of the class writes to it and
    ''' nothing is rolled back, so a test sees rows that earlier tests of the class left behind.
    ''' </summary>
    Private ReadOnly db As TaxDatabase

    ''' <summary>
    ''' xUnit makes a new instance of this class for each test but passes the same fixture every
    ''' time, so all tests share db.
    ''' </summary>
    Public Sub New(ByVal fx As TaxDatabaseFixture)
        db = fx.Database
    End Sub

    ''' <summary>
    ''' Each row gives the form's class name, the account key to pick in cboItem, and the table the
    ''' screen saves to. The table is listed apart because it does not always match the screen's
    ''' name, as with NonDeductExpensesTD against NonDeductableExpensesTD.
    ''' </summary>
    Public Shared ReadOnly Property TemporaryDifferenceScreens As IEnumerable(Of Object())
        Get
            Return {New Object() {"Trx_AR_ExpenditureUnrealizedGain", AccountExpendUnrealGainTD, "Trx_AR_ExpenditureUnrealizedGain"},
                    New Object() {"Trx_AR_NonDeductExpensesTD", AccountNonDeductTD, "Trx_AR_NonDeductableExpensesTD"},
                    New Object() {"Trx_AR_DeferredIncomeTD", AccountDeferredIncomeTD, "Trx_AR_DeferredIncomeTD"}}
        End Get
    End Property

    ''' <summary>
    ''' The theory runs once per row of TemporaryDifferenceScreens. Each row uses its own table, so
    ''' the single-row count at the end is not affected by the other rows.
    ''' </summary>
    <Theory, MemberData(NameOf(TemporaryDifferenceScreens))>
    Public Sub TemporaryDifference_SavesTwoPeriodsAndBringsTheClosingBalanceForward(ByVal sScreen As String, ByVal sAccount As String, ByVal sTable As String)
        ' The form is made from its name in the assembly that holds bsForm, so the three screens
        ' share one test body.
        Dim frm = CType(Activator.CreateInstance(GetType(FinDefTax.bsForm).Assembly.GetType("FinDefTax." & sScreen)), Windows.Forms.Form)
        Using scr As New Screen(frm)
            ' Period 1 gets historical adjustment 500 and closing balance 4000. Period 2 gets
            ' closing balance 3200. SaveTwoPeriods leaves period 1 shown, so the next two asserts
            ' read the saved values back.
            SaveTwoPeriods(scr, sAccount, True, {"txtHistoricalAdjustment", "500", "txtClosingBalance", "4000"}, {"txtClosingBalance", "3200"})
            Assert.Equal(500D, scr.Amount("txtHistoricalAdjustment"))
            Assert.Equal(4000D, scr.Amount("txtClosingBalance"))
            ' Period 2 brings period 1's closing balance forward.
            Choose(scr, "2", "1", sAccount, True)
            ' The balance brought forward in period 2 equals period 1's closing balance, 4000,
            ' while its own closing balance stays the 3200 typed for it.
            Assert.Equal(4000D, scr.Amount("txtBalanceBF"))
            Assert.Equal(3200D, scr.Amount("txtClosingBalance"))

            ' Delete (once its question is answered Yes) removes the period shown.
            Dim tForm As Type = GetType(FinDefTax.Trx_AR_TemporaryDifference)
            ' Both fields are read through Trx_AR_TemporaryDifference with non-public instance
            ' binding. This works only because each of the three screens is that type or derives
            ' from it.
            Dim sCode As String = CStr(tForm.GetField("sFinCode", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(scr.Form))
            Dim clsController As Object = tForm.GetField("pclsTrxARTemporaryDifference", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(scr.Form)
            ' An empty code would mean no saved record is loaded, and the delete below would have
            ' nothing to act on.
            Assert.NotEqual("", sCode)
            ' The controller is called late-bound on Object, with the shown record's code and the
            ' form's name. This skips the form's Yes/No prompt.
            Assert.True(clsController.gf_DeleteRecord(sCode, scr.Form.Name))
        End Using
        ' Period 2 was shown and deleted, so only period 1's row remains.
        Assert.Equal(1, db.Query("SELECT * FROM " & sTable).Rows.Count)
    End Sub

    <Fact>
    Public Sub GroupRelief_SavesSurrenderAndClaimAndShowsTheYearsAdjustedIncome()
        ' The year's adjusted income of the source: profit 50,000 in period 3, 2,000 non-deductible added back.
        db.Execute("INSERT INTO Trx_AR_PLBeforeTax (CompanyID, FiscalYear, FiscalMonth, Fin_AR_BizSource_Code, Fin_AR_Location_Code, Fin_AR_Department_Code, Amount) VALUES (1, '2026', '3', 2, 1, 1, 50000)")
        ' This row sits in period 7 and the profit in period 3. The expected 52,000 (50,000 plus
        ' 2,000 added back) therefore sums the whole year, not one period.
        db.Execute("INSERT INTO Trx_AR_NonDeductableExpensesPD (CompanyID, FiscalYear, FiscalMonth, Fin_AR_AccCode, Fin_AR_BizSource_Code, Fin_AR_Location_Code, Fin_AR_Department_Code, Amount) VALUES (1, '2026', '7', 1, 2, 1, 1, 2000)")
        Using scr As New Screen(New FinDefTax.Trx_AR_GroupRelief)
            ' Each pass picks the source and then the type, checks the adjusted income, fills in
            ' the counterparty and amount, and saves a new record.
            For Each sType As String In {"SURRENDER", "CLAIM"}
                scr.Pick("cboBizSource", "2", "Fin_AR_BizSource_Code")
                scr.Pick("cboTypeGroupRelief", sType, "ParameterID")
                ' The same 52,000 appears for both types, so the figure depends on the source and
                ' year, not on the surrender/claim choice.
                Assert.Equal(52000D, scr.Amount("txtAdjIncome"))
                ' The type is appended to the company name so the two records can be told apart
                ' when reloaded. Surrender gets 20,000 and claim 7,500.
                Fill(scr, "txtSurrenderOrClaimCom", "Sister Company Sdn Bhd " & sType, "txtAmount", If(sType = "SURRENDER", "20000", "7500"))
                SaveNew(scr)
            Next
            ' Any message box shown while picking or saving is collected here. Joining them gives
            ' the failure its text.
            Assert.True(scr.Messages.Count = 0, String.Join(" | ", scr.Messages))
            Assert.Equal(2, scr.SummaryRows)

            ' Picking the same source and type again reloads the saved surrender rather than
            ' starting a blank one.
            scr.Pick("cboBizSource", "2", "Fin_AR_BizSource_Code")
            scr.Pick("cboTypeGroupRelief", "SURRENDER", "ParameterID")
            Assert.Equal(20000D, scr.Amount("txtAmount"))
            Assert.Equal("Sister Company Sdn Bhd SURRENDER", scr.Control("txtSurrenderOrClaimCom").Text)

            ' A double-click on a summary row opens that row's record.
            Dim dgvData As Windows.Forms.DataGridView = CType(scr.Control("dgvSummary"), DrateTix.FMerge_DataGridView_Ext).dgvData
            Dim lstOpened As New List(Of Decimal)
            For Each rowSummary As Windows.Forms.DataGridViewRow In dgvData.Rows
                ' The double-click handler opens whichever row holds the current cell, so the
                ' current cell is moved before each press.
                dgvData.CurrentCell = rowSummary.Cells(0)
                scr.Press("dgvSummary_DoubleClick")
                lstOpened.Add(scr.Amount("txtAmount"))
            Next
            ' Sorting the amounts keeps the assert independent of the grid's row order.
            Assert.Equal({7500D, 20000D}, lstOpened.OrderBy(Function(d) d))
        End Using
    End Sub

    <Fact>
    Public Sub UserLoginTool_ListsTheSessionsRefusesTheOwnAndKicksOutAnother()
        ' The administrator's own session and a clerk's, both in the company.
        db.Execute("INSERT INTO M_User (UserLogin, UserPassword, UserName, GroupId) VALUES ('CLERK', 'clerk', 'Clerk One', 2)")
        ' LoginId is generated by the database, so the clerk's key is read back rather than
        ' assumed.
        Dim iClerk As Integer = CInt(db.Query("SELECT LoginId FROM M_User WHERE UserLogin = 'CLERK'").Rows(0)(0))
        ' Both sessions belong to company 1. The own session's LoginId is 1 and the clerk's is
        ' @p0.
        db.Execute("INSERT INTO M_SystemNetwork (LogInKey, LoginId, CompanyID) VALUES ('KEY-OWN', 1, 1), ('KEY-OTHER', @p0, 1)", iClerk)
        db.Execute("INSERT INTO M_CompanyProfile (CompanyName) VALUES ('Example Trading Sdn Bhd')")
        ' The activation key marks which session is this program's own. It is set before the form
        ' is opened because the screen lists sessions while loading.
        TaxDatabase.ProgramGlobal("gActivationKey") = "KEY-OWN"
        Using scr As New Screen(New FinDefTax.M_UserLoginTool)
            Dim dgv = CType(scr.Control("dgvUserLoginTool"), Windows.Forms.DataGridView)
            Assert.Equal(2, dgv.Rows.Count)
            ' The grid's order is not assumed. iOwn is the own row's index (0 or 1), and 1 - iOwn
            ' is the other row.
            Dim iOwn As Integer = If(CStr(dgv.Rows(0).Cells("LogInKey").Value) = "KEY-OWN", 0, 1)
            Assert.Equal("Example Trading Sdn Bhd", dgv.Rows(iOwn).Cells("CompanyName").Value)
            Assert.Equal("Clerk One", dgv.Rows(1 - iOwn).Cells("UserName").Value)

            ' The Kick Out button of the user's own session is refused.
            Dim miClick = scr.Form.GetType.GetMethod("dgvUserLoginTool_CellContentClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            ' The click handler is invoked with the KickOut column and the own row, inside Run so
            ' its message box is read and closed.
            scr.Run(Sub() miClick.Invoke(scr.Form, {dgv, New Windows.Forms.DataGridViewCellEventArgs(dgv.Columns("KickOut").Index, iOwn)}))
            ' Exactly one message is shown, and the session table still holds both rows.
            Assert.Equal({"You cannot kick out your own session."}, scr.Messages)
            Assert.Equal(2, db.Query("SELECT * FROM M_SystemNetwork").Rows.Count)

            ' The other one, once confirmed, goes, and the list is read again.
            Dim clsTool As New FinDefTax.clsUserLoginTool
            With dgv.Rows(1 - iOwn)
                ' The clerk row's LoginId, CompanyID and LogInKey are passed as strings.
                clsTool.gf_DeleteRecord(CStr(.Cells("LoginId").Value), CStr(.Cells("CompanyID").Value), CStr(.Cells("LogInKey").Value))
            End With
            ' The controller refills the same form's grid, which should now hold only the own
            ' session.
            clsTool.gf_IntializeForm(CType(scr.Form, FinDefTax.M_UserLoginTool))
            Assert.Equal(1, dgv.Rows.Count)
            Assert.Equal("KEY-OWN", dgv.Rows(0).Cells("LogInKey").Value)
        End Using
        ' After the screen is closed, the table's first (and only expected) row is the own key.
        Assert.Equal("KEY-OWN", db.Query("SELECT LogInKey FROM M_SystemNetwork").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub BatchDeleteAssetRegister_DeletesTheTickedItemsAndRefusesTheOneInUse()
        ' Type, main category and sub category are chained, each pointing at key 1 of the table
        ' inserted just before it.
        db.Execute("INSERT INTO M_AR_AssetsType (CompanyID, Code, Description) VALUES (1, 'PPE', 'Property, plant and equipment')")
        db.Execute("INSERT INTO M_AR_MainCategory (CompanyID, Code, Description, Fin_AR_AssetType_Code) VALUES (1, 'MV', 'Motor vehicles', 1)")
        db.Execute("INSERT INTO M_AR_SubCategory (CompanyID, Code, Description, Fin_AR_MainCategory_Code) VALUES (1, 'CAR', 'Cars', 1)")
        For Each sItem As String In {"CAR-01", "CAR-02", "CAR-03"}
            ' @p0 is the item code and @p1 its description. All three items hang under sub
            ' category 1.
            db.Execute("INSERT INTO M_AR_AssetItem (CompanyID, Code, Description, Fin_AR_SubCategory_Code, TypeOfFinancingCode) VALUES (1, @p0, @p1, 1, 'FINTYPE2')", sItem, "Car " & sItem)
        Next
        ' CAR-01 has a capital allowance item: it is in use.
        db.Execute("INSERT INTO M_AR_RateOfCapitalAllowance (CompanyID, Code, Description, InitialAllowanceRate, AnnualAllowanceRate) VALUES (1, 'MV', 'Motor vehicles', 20, 20)")
        ' Item key 1 is taken to be CAR-01, the first item inserted, and class key 1 the rate row
        ' just added.
        db.Execute("INSERT INTO M_AR_CAItem (CompanyID, Code, Description, Fin_AR_Item_Code, Fin_Class_Code) VALUES (1, 'CA-CAR-01', 'Car 1 allowance', 1, 1)")

        Using scr As New Screen(New FinDefTax.T_AR_BatchDeleteAssetRegister)
            Dim dgv = CType(scr.Control("dgvDetails"), Windows.Forms.DataGridView)
            ' All three items are listed when the screen opens.
            Assert.Equal(3, dgv.Rows.Count)
            ' Process with nothing ticked deletes nothing.
            scr.Press("ProcessClick")
            Assert.Equal(3, db.Query("SELECT * FROM M_AR_AssetItem").Rows.Count)

            ' The box is checked inside Run so that any message box it raises is read. Afterwards
            ' Process acts on every row.
            scr.Run(Sub() CType(scr.Control("chkShowAll"), Windows.Forms.CheckBox).Checked = True)
            scr.Press("ProcessClick")
            For Each dgvRow As Windows.Forms.DataGridViewRow In dgv.Rows
                If CStr(dgvRow.Cells("Code").Value) = "CAR-01" Then
                    ' CAR-01 is refused, so its status must not read Completed, while every other
                    ' row must.
                    Assert.NotEqual("Completed", dgvRow.Cells("Status").Value)
                Else
                    Assert.Equal("Completed", dgvRow.Cells("Status").Value)
                End If
            Next
        End Using
        ' After the screen is closed, CAR-01 is the only item left in the table.
        Assert.Equal({"CAR-01"}, db.Query("SELECT Code FROM M_AR_AssetItem").Rows.Cast(Of DataRow).Select(Function(dr) CStr(dr(0))).ToArray)
    End Sub

    <Fact>
    Public Sub BatchDeleteCAItem_DeletesTheTickedItemsAndRefusesTheOneInUse()
        db.Execute("INSERT INTO M_AR_AssetItem (CompanyID, Code, Description, TypeOfFinancingCode) VALUES (1, 'PC-01', 'Computer', 'FINTYPE2')")
        db.Execute("INSERT INTO M_AR_RateOfCapitalAllowance (CompanyID, Code, Description, InitialAllowanceRate, AnnualAllowanceRate) VALUES (1, 'IT', 'Computers', 20, 40)")
        ' Both keys are read back instead of being assumed to be 1, since earlier tests of this
        ' class may have used these tables.
        Dim iItem As Integer = CInt(db.Query("SELECT Fin_AR_Item_Code FROM M_AR_AssetItem WHERE Code = 'PC-01'").Rows(0)(0))
        Dim iClass As Integer = CInt(db.Query("SELECT Fin_Class_Code FROM M_AR_RateOfCapitalAllowance WHERE Code = 'IT'").Rows(0)(0))
        For Each sItem As String In {"CA-PC-A", "CA-PC-B"}
            ' @p0 serves as both code and description. Both CA items point at the computer item
            ' and the IT class.
            db.Execute("INSERT INTO M_AR_CAItem (CompanyID, Code, Description, Fin_AR_Item_Code, Fin_Class_Code) VALUES (1, @p0, @p0, @p1, @p2)", sItem, iItem, iClass)
        Next
        ' CA-PC-A has a capital allowance entry: it is in use.
        Dim iInUse As Integer = CInt(db.Query("SELECT Fin_AR_CAItem_Code FROM M_AR_CAItem WHERE Code = 'CA-PC-A'").Rows(0)(0))
        ' This entry makes CA-PC-A in use, so the batch delete must keep it.
        db.Execute("INSERT INTO Trx_AR_CAEntry_Main (CompanyID, FiscalYear, FiscalMonth, Fin_AR_CAItem_Code) VALUES (1, '2026', '1', @p0)", iInUse)

        Using scr As New Screen(New FinDefTax.T_AR_BatchDeleteCAItem)
            Dim dgv = CType(scr.Control("dgvDetails"), Windows.Forms.DataGridView)
            For Each dgvRow As Windows.Forms.DataGridViewRow In dgv.Rows
                ' Only rows whose code starts with CA-PC- are ticked. A CA item left by another
                ' test of this class stays unticked, and the final query filters by the same
                ' prefix.
                dgvRow.Cells("Select").Value = CStr(dgvRow.Cells("Code").Value).StartsWith("CA-PC-")
            Next
            scr.Press("ProcessClick")
        End Using
        ' Of the two ticked items, only the one in use survives.
        Assert.Equal({"CA-PC-A"}, db.Query("SELECT Code FROM M_AR_CAItem WHERE Code LIKE 'CA-PC-%'").Rows.Cast(Of DataRow).Select(Function(dr) CStr(dr(0))).ToArray)
    End Sub

    <Fact>
    Public Sub EveryTaxScreen_OnTheMenu_IsMadeByItsNameAsTheMenuMakesIt()
        ' Every name is both a menu code and a class in the FinDefTax namespace.
        Dim sScreens() As String = {"Trx_AR_PLBeforeTax", "Trx_AR_NonDeductExpensesPD", "Trx_AR_NonDeductExpensesTD", "Trx_AR_DeferredIncomeTD",
            "Trx_AR_ExpenditureUnrealizedGain", "Trx_AR_DoubleDeductNonTaxPD", "Trx_AR_NonBusinessIncome", "Trx_AR_BusinessLoss", "Trx_AR_PioneerLoss",
            "Trx_AR_ExemPioneerIn", "Trx_AR_GroupRelief", "Trx_AR_IndustrialAdjustmentAllowance", "Trx_AR_InvestmentTaxAllowance",
            "Trx_AR_ReinvestmentAllowance", "Trx_AR_IndustrialAdjAllowance_Deduct", "Trx_AR_InvestmentTaxAllowance_Deduct",
            "Trx_AR_ReinvestmentAllowance_Deduct", "Trx_AR_CurrentTax_LiabilitiesAsset_Open", "Trx_AR_PaymentCurrentTax",
            "Trx_AR_UnderOverProvCurrentTax", "Trx_AR_UnderOverProvDeferTax", "Trx_AR_DefferedTaxAssetsNotRecog",
            "T_AR_BatchDeleteAssetRegister", "T_AR_BatchDeleteCAItem", "M_UserLoginTool"}
        For Each sScreen As String In sScreens
            ' Each has its menu row, and clsData.ShowForm makes the form from the row's code.
            Assert.Equal(1, db.Query("SELECT Code FROM M_Menu WHERE Code = '" & sScreen & "' AND Form = 'True'").Rows.Count)
            ' The instance is made the way the menu does it, from the assembly name and full type
            ' name. The form is never shown, so only its constructor runs, and Using disposes it.
            Using frm As Windows.Forms.Form = CType(AppDomain.CurrentDomain.CreateInstanceAndUnwrap("FinDefTax", "FinDefTax." & sScreen), Windows.Forms.Form)
                ' The form's Name must equal its class name, which is the menu code.
                Assert.Equal(sScreen, frm.Name)
            End Using
        Next
    End Sub
End Class
