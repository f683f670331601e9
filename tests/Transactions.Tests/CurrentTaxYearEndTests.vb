Imports Xunit

''' <summary>
''' The current tax balance of a yearly company closed by Year End twice, as the Current Tax Liabilities/(Assets)
''' Opening Balance screen and the Current Taxation Liabilities/(Assets) report show it in each new year.
''' Worked example (a company of its own, by year, entries in period 12; tax 20% on the first 500,000, 25% above):
'''   2026: historical adjustment 40,000; profit 716,480, provision 100,000 + 25% x 216,480 = 154,120; under-provision
'''     5,000; payments 100,000: closing 40,000 + 154,120 + 5,000 - 100,000 = 99,120.
'''   2027: brought forward 99,120; profit 100,000, provision 20,000: closing 119,120.
'''   2028: brought forward 119,120.
''' </summary>
<Collection("Asset register")>
Public Class CurrentTaxYearEndTests
    Private ReadOnly db As AssetDatabase
    Private intCompany As Integer
    Private intSource As Integer

    Public Sub New(ByVal fixture As AssetDatabaseFixture)
        db = fixture.Database
        ' The procedures of the current tax screens, as the patch installs them.
        Dim rm As New Resources.ResourceManager("DatabasePatch.Resources", GetType(DatabasePatch.clsConnection).Assembly)
        For Each sName As String In {"Finproc_Trx_AR_BusinessLosses_Computation", "Finproc_Trx_AR_CurrentTax_LiabilitiesAsset_Open_Computation", "Finproc_Trx_AR_CurrentTax_LiabilitiesAsset_OpenInsert",
                                     "Finproc_Trx_AR_UnderOverProvCurrentTaxInsert", "Finproc_Trx_AR_PaymentCurrentTaxInsert"}
            If db.Query("SELECT name FROM sysobjects WHERE id = OBJECT_ID('" & sName & "')").Rows.Count = 0 Then db.Execute(rm.GetString(sName & "_Create"))
            db.Execute(rm.GetString(sName))
        Next
    End Sub

    ''' <summary>The screen's balance brought forward and carried forward in period 12, and the report's beginning and end of the year.</summary>
    Private Function Balances() As Decimal()
        Dim decScreen() As Decimal
        Using scr As Screen = OpenThroughAdd(New FinDefTax.Trx_AR_CurrentTax_LiabilitiesAsset_Open)
            decScreen = {scr.Amount("txtBF"), scr.Amount("txtBalCF")}
        End Using
        ' As the report screen (clsRptARCurrentTaxationLiabilities) calls it: every business source.
        Dim dtReport As DataTable = db.Query("EXEC Finproc_Rpt_AR_CurrentTaxationLiabilities @p0, '12', @p1, 0, 1", BaseDatabase.ProgramGlobal("gCurrentYear"), CStr(intCompany))
        Return {decScreen(0), decScreen(1), CDec(dtReport.Select("Seq = 1")(0)("Amount")), CDec(dtReport.Select("Seq = 5")(0)("Amount"))}
    End Function

    ''' <summary>Opens a current tax screen through its Add: a yearly company's period 12, the system source the screen keeps (Combine).</summary>
    Private Function OpenThroughAdd(ByVal frmScreen As Windows.Forms.Form) As Screen
        Dim scr As New Screen(frmScreen)
        scr.Press("dgvSummary_labelAdd")
        Return scr
    End Function

    ''' <summary>Saves amounts on a current tax screen with Save and Close (a yearly company's screens have no Save and New).</summary>
    Private Sub Save(ByVal frmScreen As Windows.Forms.Form, ByVal ParamArray sBoxValues() As String)
        Using scr As Screen = OpenThroughAdd(frmScreen)
            For i As Integer = 0 To sBoxValues.Length - 1 Step 2
                scr.Type(sBoxValues(i), sBoxValues(i + 1))
            Next
            scr.Press("tlbBsForm_ToolBarbtnSaveNClose_Click")
        End Using
    End Sub

    <Fact>
    Public Sub YearEndTwice_ScreenAndReportBringForwardTheClosingBalanceOnce()
        db.Execute("INSERT INTO M_CompanyProfile (CompanyName, CurrentYear, ParameterID, CAValue1, CAValue2, DepValue1, DepValue2, DepAsset, DepDisposal) VALUES ('Yearly Tax Sdn Bhd', '2026', 'YEAR', 1, 1, 1, 1, 1, 0)")
        intCompany = CInt(db.Query("SELECT MAX(CompanyID) FROM M_CompanyProfile").Rows(0)(0))
        ' The system source the new-company wizard gives every company, under which the screens enter, and one of its own.
        db.Execute("INSERT INTO M_AR_BizSource (CompanyID, Code, Description, IsSystem) VALUES (@p0, 'system', 'Combine', 1), (@p0, 'YTX', 'Yearly trading', 0)", intCompany)
        intSource = CInt(db.Query("SELECT Fin_AR_BizSource_Code FROM M_AR_BizSource WHERE Code = 'YTX'").Rows(0)(0))
        db.Execute("INSERT INTO M_AR_Profile (CompanyID, Fin_AR_BizSource_Code, Fin_AR_Location_Code, Fin_AR_Department_Code, ClaimIADispose) VALUES (@p0, @p1, 1, 1, 0)", intCompany, intSource)
        db.AddYear(intCompany, 2026)
        db.Execute("INSERT INTO M_TaxRate (CompanyID, FiscalYear, FromChargeableIncome, ToChargeableIncome, FromTaxRate, AboveChargeableIncome, AboveTaxRate, AverageTaxRate, RA, ITA, IAA) VALUES (@p0, '2026', 0, 500000, 20, 500000, 25, 24, 0, 0, 0)", intCompany)
        For Each oYear() As Object In {New Object() {"2026", 716480}, New Object() {"2027", 100000}}
            db.Execute("INSERT INTO Trx_AR_PLBeforeTax (CompanyID, FiscalYear, FiscalMonth, Fin_AR_BizSource_Code, Fin_AR_Location_Code, Fin_AR_Department_Code, Amount) VALUES (@p0, @p1, '12', @p2, 1, 1, @p3)",
                       intCompany, oYear(0), intSource, oYear(1))
        Next
        BaseDatabase.ProgramGlobal("gCompanyID") = CStr(intCompany)
        BaseDatabase.ProgramGlobal("gTransactionYearType") = "YEAR"
        Try
            Save(New FinDefTax.Trx_AR_CurrentTax_LiabilitiesAsset_Open, "txtHistAdj", "40000")
            Save(New FinDefTax.Trx_AR_UnderOverProvCurrentTax, "txtAmount", "5000", "txtRemarks", "2025 assessment")
            Save(New FinDefTax.Trx_AR_PaymentCurrentTax, "txtAmount", "100000", "txtRemarks", "instalments")
            Assert.Equal({0D, 99120D, 40000D, 99120D}, Balances())
            db.YearEnd(intCompany, 2026)
            Assert.Equal({99120D, 119120D, 99120D, 119120D}, Balances())
            db.YearEnd(intCompany, 2027)
            Assert.Equal({119120D, 119120D, 119120D, 119120D}, Balances())
        Finally
            AssetDatabase.BackOnTheSharedCompany()
        End Try
    End Sub
End Class
