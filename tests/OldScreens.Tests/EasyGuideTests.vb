Imports System.IO
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The Easy Guide tab that the patch adds to the menu (M_MENU rows of 008's gf_InsertNewTab): every row names a
''' screen the menu can make, and the screens written for its codes that had none (sub categories, the qualifying /
''' non-qualifying import, the error tracking report) keep or show the company's data.
''' </summary>
Partial Public Class OldScreensTests

    ''' <summary>Installs one of the patch's procedure scripts (those without a create step replace their procedure whole).</summary>
    Private Shared Sub InstallPatchScript(ByVal db As BaseDatabase, ByVal sName As String)
        db.Query(New Resources.ResourceManager("DatabasePatch.Resources", GetType(DatabasePatch.clsConnection).Assembly).GetString(sName))
    End Sub

    <Fact>
    Public Sub EveryScreenRowOfTheMenu_AfterThePatch_NamesAScreenTheMenuCanMake()
        ' The patch's Easy Guide rows, as its UpdateDatabase adds them once it has dropped M_Menu's key.
        DatabasePatch.clsConnection.strConnection = FinDefTax.clsConnection.strConnection
        Using frmPatch As New Form, mwPatch As New MessageWatch(frmPatch)
            mwPatch.Run(Sub()
                            DatabasePatch.clsConnection.gf_ExecuteSQL("ALTER TABLE M_Menu DROP PK_M_Menu")
                            GetType(DatabasePatch.clsFinDeferTaxPatch).GetMethod("gf_InsertNewTab", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(New DatabasePatch.clsFinDeferTaxPatch, Nothing)
                        End Sub)
            Assert.Empty(mwPatch.Messages)
        End Using

        ' A row opens its screen when its Form is True, or when it has no rows under it (clsMenu.AddNode); W_WorkFlow is
        ' the wizard clsMenu.Lv_Click starts itself. The others are made as clsData.ShowForm makes them, by the name the menu gives.
        Dim lstFailing As New List(Of String)
        For Each drRow As DataRow In dbOld.Query("SELECT DISTINCT Code FROM M_MENU M WHERE Code <> 'W_WorkFlow' AND (Form = 'True' OR NOT EXISTS (SELECT Code FROM M_MENU C WHERE C.Parent = M.Code)) ORDER BY Code").Rows
            Dim sScreen As String = FinDefTax.clsMenu.ScreenOf(CStr(drRow("Code")))
            Try
                Using frm As Form = CType(AppDomain.CurrentDomain.CreateInstanceAndUnwrap("FinDefTax", "FinDefTax." & sScreen), Form)
                    If frm.Name <> sScreen Then lstFailing.Add(drRow("Code") & " (named " & frm.Name & ")")
                End Using
            Catch ex As TypeLoadException
                lstFailing.Add(CStr(drRow("Code")))
            End Try
        Next
        Assert.Equal(New String() {}, lstFailing.ToArray)
        ' Step 5's items (income and expenditure data entry) open the current screens, whose entries the reports read.
        Assert.All(dbOld.Query("SELECT Code FROM M_MENU WHERE Parent = 'PPEWorkFlow7'").Rows.Cast(Of DataRow), Sub(r) Assert.StartsWith("Trx_AR_", FinDefTax.clsMenu.ScreenOf(CStr(r("Code")))))
    End Sub

    <Fact>
    Public Sub SubCategory_TwoEnteredOneEditedABlankOneRefused_KeptAndListed()
        InstallPatchScript(dbOld, "Finproc_M_SubCategoryReport")
        Using scr As New Screen(New FinDefTax.M_SubCategory)
            For Each sValues As String() In {New String() {"Computers", "FINTYPE3", "20"}, New String() {"Motor vehicles", "FINTYPE2", "12.5"}}
                Click(scr, "tsSubCategory", "NewToolStripButton")
                scr.Type("txtDescription", sValues(0))
                scr.Run(Sub() CType(scr.Control("cmbType"), ComboBox).SelectedValue = sValues(1))
                scr.Type("txtRate", sValues(2))
                Click(scr, "tsSubCategory", "SaveToolStripButton")
            Next
            Dim dgv As DataGridView = CType(scr.Control("dgvSubCategory"), DataGridView)
            Assert.Equal({"Computers", "Machinery", "Motor vehicles"}, dgv.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("SubCategory").Value)).ToArray)

            ' The computers opened from the list, their rate and threshold changed.
            scr.Run(Sub() dgv.GetType.GetMethod("OnCellDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(dgv, {New DataGridViewCellEventArgs(1, 0)}))
            Assert.Equal("Computers", scr.Control("txtDescription").Text)
            scr.Type("txtRate", "25")
            scr.Run(Sub() CType(scr.Control("chkUseThreshold"), CheckBox).Checked = True)
            scr.Type("txtThreshold", "1000")
            Click(scr, "tsSubCategory", "SaveToolStripButton")

            ' A new one without its description is refused, with the mark on the description.
            Click(scr, "tsSubCategory", "NewToolStripButton")
            Click(scr, "tsSubCategory", "SaveToolStripButton")
            Assert.NotEqual("", scr.ErrorOn("txtDescription"))
            Assert.Empty(scr.Messages)
        End Using

        Dim dtKept As DataTable = dbOld.Query("SELECT Description, CategoryID, TypeOfFinancingCode, DepreciationRatePercentage, UseThreshold, ThresholdAmount FROM M_SubCategory ORDER BY Description")
        Assert.Equal({"Computers", "Machinery", "Motor vehicles"}, dtKept.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Description"))).ToArray)
        Assert.Equal({25D, 10D, 12.5D}, dtKept.Rows.Cast(Of DataRow).Select(Function(r) CDec(r("DepreciationRatePercentage"))).ToArray)
        Assert.Equal({"FINTYPE3", "FINTYPE2", "FINTYPE2"}, dtKept.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("TypeOfFinancingCode"))).ToArray)
        Assert.True(CBool(dtKept.Rows(0)("UseThreshold")))
        Assert.Equal(1000D, CDec(dtKept.Rows(0)("ThresholdAmount")))
        Assert.Equal(1, CInt(dtKept.Rows(2)("CategoryID")))
    End Sub

    ''' <summary>A copy of the generated template (T_GenerateTemplate's ImportQualiAndNon.xls) with the rows given: main and sub category, then the sheet's amounts.</summary>
    Private Function FilledTemplate(ByVal ParamArray oRows As Object()()) As String
        Dim sFile As String = Path.Combine(dbOld.Folder, "QualifyingAndNon.xls")
        Dim wbTemplate As NPOI.SS.UserModel.IWorkbook
        Using fs As New FileStream(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Template", "ImportQualiAndNon.xls"), FileMode.Open, FileAccess.Read)
            wbTemplate = New NPOI.HSSF.UserModel.HSSFWorkbook(fs)
        End Using
        Dim shtSheet As NPOI.SS.UserModel.ISheet = wbTemplate.GetSheet("QualifyingAndNon")
        For intRow As Integer = 0 To oRows.Length - 1
            Dim rowSheet As NPOI.SS.UserModel.IRow = shtSheet.CreateRow(intRow + 1)
            For intColumn As Integer = 0 To oRows(intRow).Length - 1
                If TypeOf oRows(intRow)(intColumn) Is String Then
                    rowSheet.CreateCell(intColumn).SetCellValue(CStr(oRows(intRow)(intColumn)))
                Else
                    rowSheet.CreateCell(intColumn).SetCellValue(CDbl(oRows(intRow)(intColumn)))
                End If
            Next
        Next
        Using fs As New FileStream(sFile, FileMode.Create)
            wbTemplate.Write(fs)
        End Using
        Return sFile
    End Function

    <Fact>
    Public Sub ImportQualifyingAndNon_TheTemplatesRows_KeptInThePeriodUnlessASubCategoryIsUnknown()
        ' Machinery: cost b/f 900 (not read), historical adjustment 100 / 10, additions 5,000 / 500, disposal 200 / 20 at cost
        ' (qualifying / non-qualifying), then the same three of depreciation 30 / 3, 400 / 40, 50 / 5; transfers 0.
        Dim oMachinery As Object() = {"Plant and machinery", "Machinery", 900, 90, 100, 10, 5000, 500, 200, 20, 0, 0, 0, 0, 30, 3, 400, 40, 50, 5, 0, 0}
        Using scr As New Screen(New FinDefTax.T_ImportQualifyingAndNon)
            scr.Run(Sub() CType(scr.Control("cmbPeriod"), ComboBox).SelectedValue = "2")
            ' A row naming a sub category the company does not have: nothing is kept.
            scr.Type("txtLocation", FilledTemplate(oMachinery, New Object() {"Plant and machinery", "Cranes", 0, 0, 1, 1, 1, 1, 1, 1, 0, 0, 0, 0, 1, 1, 1, 1, 1, 1, 0, 0}))
            Click(scr, "tsImport", "ImportToolStripButton")
            Assert.Equal(Of String)({"A value in the import file is not valid."}, scr.Messages)
            Assert.Equal(0, dbOld.Query("SELECT * FROM M_QualifyingAndNon_Main").Rows.Count)

            scr.Messages.Clear()
            scr.Type("txtLocation", FilledTemplate(oMachinery))
            Click(scr, "tsImport", "ImportToolStripButton")
            Assert.Equal(Of String)({"The qualifying and non-qualifying expenditure has been imported."}, scr.Messages)
        End Using

        Dim dtKept As DataTable = dbOld.Query("SELECT CodeType, DataType, HistoricalAdjustment, Addition, Disposal, FinanceType FROM M_QualifyingAndNon_Main WHERE FiscalMonth = '2' AND SubCategoryID = 1 ORDER BY CodeType DESC, DataType DESC")
        Assert.Equal({"CSR QUALIFYING 100 5000 200", "CSR NONQUALIFYING 10 500 20", "AP QUALIFYING 30 400 50", "AP NONQUALIFYING 3 40 5"},
                     dtKept.Rows.Cast(Of DataRow).Select(Function(r) String.Format("{0} {1} {2:0} {3:0} {4:0}", r(0), r(1), r(2), r(3), r(4))).ToArray)
        Assert.Equal("FINTYPE2", CStr(dtKept.Rows(0)("FinanceType")))
    End Sub

    <Fact>
    Public Sub ErrorReport_ShowsTheEntriesThatDoNotTieUpToThePeriod()
        InstallPatchScript(dbOld, "Finproc_Process_ErrorReport")
        BaseDatabase.ProgramGlobal("gclsReport") = New FMergerReport.clsReportView
        ' Tax written down of plant: 1,000 added, 1,200 of allowances in period 3 (below zero); an income whose closing
        ' balance is not its adjustment and income in period 2, and one that ties.
        dbOld.Execute("INSERT INTO Trx_TaxWrittenDown (CompanyID, FiscalYear, FiscalMonth, DataType, HistoricalAdjustment, Additions, Disposal, InitialAllowance, AnnualAllowance) VALUES (1, '2026', '3', 'PLANT', 0, 1000, 0, 200, 1000)")
        For Each sIncome As String In {"Rental", "Interest"}
            dbOld.Execute("INSERT INTO M_AccCode (CompanyID, Description, GroupType) VALUES (1, @p0, 'NONBUSINESS')", sIncome)
        Next
        dbOld.Execute("INSERT INTO Trx_NonBusinessIncome (CompanyID, FiscalYear, FiscalMonth, AccCode, HistoricalAdjustment, IncomeCurrentYear, ClosingBalance) VALUES (1, '2026', '2', 1, 100, 500, 650), (1, '2026', '2', 2, 0, 70, 70)")

        ' The report window reads the registered company from LanleTor.lic beside the program (here the test host).
        Dim sLicencePath As String = IO.Path.Combine(Application.StartupPath, "LanleTor.lic")
        Dim dsLicence As New DataSet("NewDataSet")
        Dim dtLicence As DataTable = dsLicence.Tables.Add("M_SecurityInformation")
        For Each sColumn As String In {"CompanyName", "CompanyRegister", "RegisterUser", "RegisterEmail", "RegisterUnique", "RegisterKey", "ProductID", "TrialVersion", "ActivationKey"}
            dtLicence.Columns.Add(sColumn, GetType(String))
        Next
        dtLicence.Rows.Add("Old Screens Sdn Bhd", "12345-X", "Tester", "tester@example.com", "U1", "K1", "P1", "True", "")
        dsLicence.WriteXml(sLicencePath)

        Using scr As New Screen(New FinDefTax.T_ErrorReport)
            scr.Run(Sub() CType(scr.Control("cmbFromPeriod"), ComboBox).Text = "3")
            Dim frmMain As Form = CType(scr.Form.GetType.Assembly.GetType("FinDefTax.My.MyProject").GetProperty("Forms", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).GetValue(Nothing).mdiMain, Form)
            Click(scr, "ToolStrip1", "ProcessStripButton")
            WaitForProgress()
            Assert.Empty(scr.Messages)
            Dim frmReport As Form = frmMain.MdiChildren.Last(Function(f) TypeOf f Is FMergerReport.Rpt_Container)
            Dim dtShown As DataTable = CType(AllControls(frmReport).OfType(Of DataGridView).First.DataSource, DataTable)
            Assert.Equal({"Non-Business Income 2 Rental 600 650", "Tax Written Down 3 PLANT 0 -200"},
                         dtShown.Rows.Cast(Of DataRow).Select(Function(r) String.Format("{0} {1} {2} {3:0} {4:0}", r("Schedule"), r("FiscalMonth"), r("Description"), r("Expected"), r("Recorded"))).ToArray)
            frmReport.Dispose()
        End Using
        IO.File.Delete(sLicencePath)
    End Sub

    Private Shared Function AllControls(ByVal ctlParent As Control) As IEnumerable(Of Control)
        Return ctlParent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function
End Class
