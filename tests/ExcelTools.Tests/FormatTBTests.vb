Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The trial-balance formatter (T_AR_FormatTB) as a user works it: import folder, export folder, the column
''' letters and start row, Import lists the folder's workbooks, each is ticked, Process writes each one's
''' trial balance as a workbook of its own in the export folder; a workbook with a bad row gets the row's message.
''' </summary>
<Collection("Excel")>
Public Class FormatTBTests

    ''' <summary>
    ''' The shared Excel fixture. Workbooks go into subfolders of its folder.
    ''' </summary>
    Private ReadOnly dbExcel As ExcelDatabase

    Public Sub New(ByVal dbFixture As ExcelDatabase)
        dbExcel = dbFixture
    End Sub

    <Fact>
    Public Sub FormatTB_ReformatsEachWorkbookOfTheFolder_RefusesOneWithABadDebit()
        ' The import and export folders are subfolders of the fixture folder. Workbook writes into
        ' them through the relative names below.
        Dim sImport As String = Path.Combine(dbExcel.Folder, "tb-in")
        Dim sExport As String = Path.Combine(dbExcel.Folder, "tb-out")
        Directory.CreateDirectory(sImport)
        Directory.CreateDirectory(sExport)
        ' Workbook puts the title in row 1, the column headings in row 2 and the data from row 3,
        ' which is where txtStartRow "3" points. Column A holds the account, B the name, C the
        ' debit and D the credit.
        dbExcel.Workbook("tb-in/North.xlsx", "Ledger", {"North branch trial balance"}, _
            New Object() {"Account", "Name", "Dr", "Cr"}, _
            New Object() {"1000", "Cash at bank", 1500.5, Nothing}, _
            New Object() {"2000", "Trade payables", Nothing, 1500.5})
        dbExcel.Workbook("tb-in/South.xlsx", "Ledger", {"South branch trial balance"}, _
            New Object() {"Account", "Name", "Dr", "Cr"}, _
            New Object() {"1000", "Cash at bank", 700, Nothing}, _
            New Object() {"4000", "Sales", Nothing, 700})
        ' A third workbook whose debit is no number.
        dbExcel.Workbook("tb-in/West.xlsx", "Ledger", {"West branch trial balance"}, _
            New Object() {"Account", "Name", "Dr", "Cr"}, _
            New Object() {"1000", "Cash at bank", "ten", Nothing}, _
            New Object() {"4000", "Sales", Nothing, 10})
        ' The splash-form global is set before the screen opens.
        BaseDatabase.ProgramGlobal("AnimatedSplashFrom") = New FinDefTax.Animated

        Using scr As New Screen(New FinDefTax.T_AR_FormatTB)
            ' The letters A to D name the account, description, debit and credit columns. With
            ' prefix "TB", North.xlsx is exported as TB_North.xls, as the checks below expect.
            Dim dicText As New Dictionary(Of String, String) From {{"txtImportLocation", sImport}, {"txtExportLocation", sExport}, {"txtAccCode", "A"}, _
                {"txtDesc", "B"}, {"txtDr", "C"}, {"txtCr", "D"}, {"txtStartRow", "3"}, {"txtPrefix", "TB"}}
            For Each kv As KeyValuePair(Of String, String) In dicText
                scr.Type(kv.Key, kv.Value)
            Next
            scr.Run(Sub() CType(scr.Control("BtnImport"), Button).PerformClick())
            Dim dgExcel As DataGridView = CType(scr.Control("dgExcel"), DataGridView)
            ' Import lists the folder's three workbooks. The order is not assumed, so the names
            ' are sorted before the comparison.
            Assert.Equal({"North.xlsx", "South.xlsx", "West.xlsx"}, dgExcel.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)).OrderBy(Function(s) s).ToArray)
            For Each rowFile As DataGridViewRow In dgExcel.Rows
                ' Column 4 of the grid is the tick box that chooses a workbook for Process.
                rowFile.Cells(4).Value = True
            Next
            ' Found by name anywhere inside the toolbar. PerformClick is reached through
            ' reflection with NonPublic binding because it is not public on that control's type.
            Dim btnProcess As Control = scr.Control("tlbBsForm").Controls.Find("btnProcess", True)(0)
            scr.Run(Sub() btnProcess.GetType.GetMethod("PerformClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(btnProcess, Nothing))

            ' Each workbook's outcome is read from the grid's Status column, keyed by file name.
            Dim dicStatus As Dictionary(Of String, String) = dgExcel.Rows.Cast(Of DataGridViewRow).ToDictionary(Function(r) CStr(r.Cells(0).Value), Function(r) CStr(r.Cells("Status").Value))
            Assert.Equal("Completed", dicStatus("North.xlsx"))
            Assert.Equal("Completed", dicStatus("South.xlsx"))
            ' West.xlsx holds the text "ten" as its debit, so its status is the debit message with
            ' the row, while the other two complete.
            Assert.StartsWith("Invalid value in debit," & vbCrLf & "at row", dicStatus("West.xlsx"))
            Dim lstNorth As List(Of String()) = ExcelDatabase.Sheet(Path.Combine(sExport, "TB_North.xls"), "TB")
            ' The debit 1500.5 is written back as 1500.50. Commas are removed because Sheet
            ' returns display text.
            Assert.Contains(lstNorth, Function(r) r.Length >= 4 AndAlso r(0) = "1000" AndAlso r(1) = "Cash at bank" AndAlso r(2).Replace(",", "") = "1500.50")
            Assert.Contains(lstNorth, Function(r) r.Length >= 4 AndAlso r(0) = "2000" AndAlso r(3).Replace(",", "") = "1500.50")
            Dim lstSouth As List(Of String()) = ExcelDatabase.Sheet(Path.Combine(sExport, "TB_South.xls"), "TB")
            Assert.Contains(lstSouth, Function(r) r.Length >= 4 AndAlso r(0) = "4000" AndAlso r(1) = "Sales")
            ' A refused workbook gets no output file, and no TempFilezzz000999.xls is left in the
            ' export folder.
            Assert.False(File.Exists(Path.Combine(sExport, "TB_West.xls")))
            Assert.False(File.Exists(Path.Combine(sExport, "TempFilezzz000999.xls")))
        End Using
    End Sub

    ''' <summary>
    ''' The trial balance goes from the client's own column layout to the formatter, then through TB
    ''' import, then through the COA mapping into the non-deductible expenses table.
    ''' </summary>
    <Fact>
    Public Sub FormatTB_ClientsTrialBalance_ThenImportTrialBalance_PostsItThroughTheMapping()
        Dim db As BaseDatabase = dbExcel.Database
        Dim sCo As String = dbExcel.CompanyID
        ' Account 5200 maps to the GIFT expense code under NonDeductExpensesPD. Account 3100 is a
        ' SOFP account with no expense code.
        db.Query("INSERT INTO M_AR_AccCode (CompanyID, Code, Description, DataType) VALUES (" & sCo & ", 'GIFT', 'Gifts', 'NonDeductExpensesPD')")
        db.Query("INSERT INTO Trx_AR_COAMapping (CompanyID, Code, Description, AccType, AccCat, Fin_AR_AccCode) SELECT " & sCo & ", '5200', 'Gifts', 'Pb4tax', 'NonDeductExpensesPD', MAX(Fin_AR_AccCode) FROM M_AR_AccCode WHERE Code = 'GIFT'")
        db.Query("INSERT INTO Trx_AR_COAMapping (CompanyID, Code, Description, AccType, AccCat, Fin_AR_AccCode) VALUES (" & sCo & ", '3100', 'Retained profits', 'SOFP', NULL, 0)")
        Dim sImport As String = Path.Combine(dbExcel.Folder, "client-in")
        Dim sExport As String = Path.Combine(dbExcel.Folder, "client-out")
        Directory.CreateDirectory(sImport)
        Directory.CreateDirectory(sExport)
        ' The client's ledger: the name before the account, the credit before the debit.
        dbExcel.Workbook("client-in/Client.xlsx", "Ledger", {"Client trial balance"}, _
            New Object() {"Name", "Account", "Cr", "Dr"}, _
            New Object() {"Gifts", "52 00", Nothing, 820.25}, _
            New Object() {"Retained profits", "3100", 820.25, Nothing})

        ' The letters follow the client's layout: the account is in B and the name in A, the debit
        ' in D and the credit in C.
        Using scr As New Screen(New FinDefTax.T_AR_FormatTB)
            For Each kv As KeyValuePair(Of String, String) In New Dictionary(Of String, String) From {{"txtImportLocation", sImport}, {"txtExportLocation", sExport}, _
                {"txtAccCode", "B"}, {"txtDesc", "A"}, {"txtDr", "D"}, {"txtCr", "C"}, {"txtStartRow", "3"}, {"txtPrefix", "TB"}}
                scr.Type(kv.Key, kv.Value)
            Next
            scr.Run(Sub() CType(scr.Control("BtnImport"), Button).PerformClick())
            ' The import folder holds one workbook, so only row 0 is ticked.
            CType(scr.Control("dgExcel"), DataGridView).Rows(0).Cells(4).Value = True
            ScreenTests.Process(scr)
        End Using
        ' The formatter's output, named from the prefix and the source file.
        Dim sFormatted As String = Path.Combine(sExport, "TB_Client.xls")

        Try
            Using scr As New Screen(New FinDefTax.T_AR_Automation_TBImport)
                ' Period 3 is picked before the import, and both the imported and the posted rows
                ' are then looked up under FiscalMonth '3'.
                scr.Pick("cboPeriod", "3", "FiscalMonth")
                scr.Type("txtDefaultLoc", sFormatted)
                ScreenTests.Process(scr)
                Dim dtTB As DataTable = db.Query("SELECT TBCode, Debit, Credit FROM Trx_AR_TBImport WHERE CompanyID = " & sCo & " AND FiscalMonth = '3' ORDER BY TBCode")
                ' The ledger's "52 00" comes out as TBCode 5200, and an empty side is stored as
                ' 0.00.
                Assert.True({"3100 0.00 820.25", "5200 820.25 0.00"}.SequenceEqual(dtTB.Rows.Cast(Of DataRow).Select(Function(r) String.Format("{0} {1:0.00} {2:0.00}", r.ItemArray))), String.Join(" | ", scr.Messages))
            End Using
            ' 5200's debit, 820.25, reaches Trx_AR_NonDeductableExpensesPD through the mapping
            ' under account code GIFT.
            Dim dtPosted As DataTable = db.Query("SELECT A.Code, N.Amount FROM Trx_AR_NonDeductableExpensesPD N INNER JOIN M_AR_AccCode A ON A.Fin_AR_AccCode = N.Fin_AR_AccCode WHERE N.CompanyID = " & sCo & " AND N.FiscalMonth = '3'")
            Assert.Equal({"GIFT 820.25"}, dtPosted.Rows.Cast(Of DataRow).Select(Function(r) String.Format("{0} {1:0.00}", r.ItemArray)).ToArray)
        Finally
            ' The screen tests count the company's imported trial balance from none.
            db.Query("DELETE FROM Trx_AR_TBImport WHERE CompanyID = " & sCo & " AND FiscalMonth = '3'")
        End Try
    End Sub

End Class
