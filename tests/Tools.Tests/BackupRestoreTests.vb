Imports System.IO
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Backup (T_Export, clsExport) and restore (T_Import, clsImport) as the user runs them: the company's file
''' written to the chosen folder, read back as a new company (company selection sets T_Import.CreateNewCo).
''' </summary>
<Collection("Tools")>
Public Class BackupRestoreTests
    ''' <summary>
    ''' The database this test class works on, with its company, its folder for backup files and its
    ''' query helper; rows one test inserts stay there for the tests after it, so the tests compare
    ''' before and after rather than rely on an empty company.
    ''' </summary>
    Private ReadOnly dbTools As ToolsDatabase

    Public Sub New(ByVal dbFixture As ToolsDatabase)
        dbTools = dbFixture
        ' xUnit builds the class anew for each test, so every test starts logged in to the
        ' fixture's company.
        dbTools.LogIn()
    End Sub

    ''' <summary>The file a backup of the current company writes to a new folder, with a password when one is given.</summary>
    Private Function Backup(ByVal sPassword As String) As String
        ' A new folder named by a GUID for each backup, so the search for *.xml at the end finds
        ' only this export's file; Single fails when the export wrote none or more than one.
        Dim sFolder As String = Path.Combine(dbTools.Folder, Guid.NewGuid.ToString("N"))
        Using scrExport As New ToolWindow(New FinDefTax.T_Export)
            scrExport.Type("txtLocation", sFolder)
            ' An empty password leaves the set-password box unchecked, which writes the backup
            ' unencrypted.
            If sPassword <> "" Then
                scrExport.Field(Of CheckBox)("chkSetPassword").Checked = True
                scrExport.Type("txtPassword", sPassword)
                scrExport.Type("txtConfirm", sPassword)
            End If
            ' The toolbar's Export button (after the rights and network checks) runs clsExport.ExportData.
            scrExport.Run(Sub() Call New FinDefTax.clsExport().ExportData(CType(scrExport.Form, FinDefTax.T_Export)))
            ' The whole message list must be exactly this one message, so any further message box
            ' during the export also fails the test.
            Assert.Equal({"The export has been completed."}, scrExport.Messages.ToArray)
        End Using
        Return Directory.GetFiles(sFolder, "*.xml").Single
    End Function

    ''' <summary>The backup read back: as a new company (company selection) or over the current company (the menu).</summary>
    Private Function Restore(ByVal sFile As String, ByVal sPassword As String, Optional ByVal bNewCompany As Boolean = True) As String()
        ' CreateNewCo is set on the type, not on the window, so it must be set before the window
        ' opens; every call sets it, so one test's choice does not carry into the next restore.
        FinDefTax.T_Import.CreateNewCo = bNewCompany
        Using scrImport As New ToolWindow(New FinDefTax.T_Import)
            scrImport.Type("txtLocation", sFile)
            scrImport.Type("txtPassword", sPassword)
            ' The click runs the window's own restore handling, and the messages it showed are
            ' returned for the caller to compare.
            scrImport.Click("btnRestore")
            Return scrImport.Messages.ToArray
        End Using
    End Function

    ''' <summary>The company's profile, periods, items (with their category and business source), entries and payments.</summary>
    Private Shared ReadOnly sCompanyRows() As String = {"SELECT CompanyName, CurrentYear FROM M_CompanyProfile WHERE CompanyID = @CompanyID", _
        "SELECT FiscalYear, FiscalMonth, StartDate, EndDate FROM M_Period WHERE CompanyID = @CompanyID ORDER BY FiscalYear, StartDate", _
        "SELECT I.Code, I.Description, S.Code, M.Code, B.Code FROM M_AR_AssetItem I INNER JOIN M_AR_SubCategory S ON S.Fin_AR_SubCategory_Code = I.Fin_AR_SubCategory_Code " & _
        "INNER JOIN M_AR_MainCategory M ON M.Fin_AR_MainCategory_Code = S.Fin_AR_MainCategory_Code INNER JOIN M_AR_BizSource B ON B.Fin_AR_BizSource_Code = I.Fin_AR_BizSource_Code " & _
        "WHERE I.CompanyID = @CompanyID AND S.CompanyID = @CompanyID AND M.CompanyID = @CompanyID AND B.CompanyID = @CompanyID ORDER BY I.Code", _
        "SELECT E.FiscalMonth, I.Code, D.DataType, D.Addition FROM Trx_AR_Entry_Main E INNER JOIN Trx_AR_Entry_Detail D ON D.Fin_AR_Entry_Code = E.Fin_AR_Entry_Code INNER JOIN M_AR_AssetItem I ON I.Fin_AR_Item_Code = E.Fin_AR_Item_Code WHERE E.CompanyID = @CompanyID AND I.CompanyID = @CompanyID", _
        "SELECT FiscalYear, Amount FROM Trx_AR_PaymentCurrentTax WHERE CompanyID = @CompanyID", _
        "SELECT A.Description, N.Amount FROM Trx_NonDeductableExpensesPD N INNER JOIN M_AccCode A ON A.AccCode = N.AccCode WHERE N.CompanyID = @CompanyID AND A.CompanyID = @CompanyID", _
        "SELECT M.Description, S.Description, B.Description, D.DisposalProceed FROM Trx_BalanceAllowanceCharges_Details D INNER JOIN Trx_BalanceAllowanceCharges_Main B ON B.TrxID = D.TrxID " & _
        "INNER JOIN M_SubCategory S ON S.SubCategoryID = B.SubCategoryID AND S.SubCategoryID = D.SubCategoryID INNER JOIN M_MainCategory M ON M.CategoryID = S.CategoryID " & _
        "WHERE D.CompanyID = @CompanyID AND B.CompanyID = @CompanyID AND S.CompanyID = @CompanyID AND M.CompanyID = @CompanyID"}

    ''' <summary>
    ''' The company ID is put into the SQL as text; each row becomes its values joined by "|", with
    ''' Convert.ToString turning DBNull into an empty string, so Assert.Equal compares two string
    ''' arrays element by element and in order.
    ''' </summary>
    Private Function Rows(ByVal sSQL As String, ByVal sCompanyID As String) As String()
        Return dbTools.Database.Query(sSQL.Replace("@CompanyID", sCompanyID)).Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray.Select(Function(o) Convert.ToString(o)))).ToArray
    End Function

    <Fact>
    Public Sub BackupRestoredAsNewCompanyGivesTheSameRows()
        ' An addition to the first car in March.
        dbTools.Database.Query("INSERT INTO Trx_AR_Entry_Main (CompanyID, FiscalYear, FiscalMonth, Fin_AR_Item_Code) SELECT CompanyID, '2026', '3', Fin_AR_Item_Code FROM M_AR_AssetItem WHERE Code = 'CAR01' AND CompanyID = " & dbTools.CompanyID)
        ' MAX(Fin_AR_Entry_Code) picks the entry main row just inserted, giving the car an
        ' addition of 5,000.
        dbTools.Database.Query("INSERT INTO Trx_AR_Entry_Detail (Fin_AR_Entry_Code, DataType, CodeType, HistoricalAdjustment, Addition, AdjImpairment) SELECT MAX(Fin_AR_Entry_Code), 'Cost', 'Q', 0, 5000, 0 FROM Trx_AR_Entry_Main")
        ' Old-generation rows under identity keys, and the rows that refer to them: the source company keeps these keys.
        dbTools.Database.Query("INSERT INTO M_AccCode (CompanyID, Description, GroupType) VALUES (" & dbTools.CompanyID & ", 'Entertainment', 'PD')")
        ' MAX(AccCode) with GROUP BY inserts a single row, referring to the account inserted just
        ' before, even when the company already has other accounts.
        dbTools.Database.Query("INSERT INTO Trx_NonDeductableExpensesPD (CompanyID, FiscalYear, FiscalMonth, AccCode, Amount) SELECT CompanyID, '2026', '3', MAX(AccCode), 700 FROM M_AccCode WHERE CompanyID = " & dbTools.CompanyID & " GROUP BY CompanyID")
        dbTools.Database.Query("INSERT INTO M_MainCategory (CompanyID, Description) VALUES (" & dbTools.CompanyID & ", 'Plant')")
        ' Each insert in this chain takes the highest identity key of the row inserted before it:
        ' main category, sub category, balance allowance main, then its details.
        dbTools.Database.Query("INSERT INTO M_SubCategory (CompanyID, CategoryID, Description) SELECT CompanyID, MAX(CategoryID), 'Lathes' FROM M_MainCategory WHERE CompanyID = " & dbTools.CompanyID & " GROUP BY CompanyID")
        dbTools.Database.Query("INSERT INTO Trx_BalanceAllowanceCharges_Main (CompanyID, SubCategoryID, Description) SELECT CompanyID, MAX(SubCategoryID), 'Lathe 1' FROM M_SubCategory WHERE CompanyID = " & dbTools.CompanyID & " GROUP BY CompanyID")
        dbTools.Database.Query("INSERT INTO Trx_BalanceAllowanceCharges_Details (TrxID, CompanyID, SubCategoryID, FiscalYear, FiscalMonth, DataType, DisposalProceed) " & _
                               "SELECT TrxID, CompanyID, SubCategoryID, '2026', '3', 'QUALIFYING', 900 FROM Trx_BalanceAllowanceCharges_Main WHERE CompanyID = " & dbTools.CompanyID)
        Dim sFile As String = Backup("")
        ' The backup's file name begins with the company name and the year.
        Assert.StartsWith("Tools Co-2026-", Path.GetFileName(sFile))

        Dim sMessages() As String = Restore(sFile, "")

        Assert.Equal({"The import has been completed."}, sMessages)
        ' A restore as a new company switches the program's current company to the new one, so its
        ' ID is read from the global.
        Dim sNewCompanyID As String = CStr(BaseDatabase.ProgramGlobal("gCompanyID"))
        Assert.NotEqual(dbTools.CompanyID, sNewCompanyID)
        For Each sSQL As String In sCompanyRows
            Assert.Equal(Rows(sSQL, dbTools.CompanyID), Rows(sSQL, sNewCompanyID))
        Next
        ' Exactly two asset items: the restore copies the company's items once, not once per query
        ' or per join.
        Assert.Equal(2, Rows("SELECT Code FROM M_AR_AssetItem WHERE CompanyID = @CompanyID", sNewCompanyID).Length)
        ' The new company is listed for the user at company selection.
        Assert.Single(Rows("SELECT CompanyId FROM M_UserGroup_Access WHERE CompanyId = @CompanyID AND LoginId = 2", sNewCompanyID))
    End Sub

    <Fact>
    Public Sub BackupRestoredOverTheCurrentCompanyReplacesItsRows()
        Dim sFile As String = Backup("")
        ' A snapshot of every compared query, taken after the backup and before the restore.
        Dim sBefore()() As String = sCompanyRows.Select(Function(sSQL) Rows(sSQL, dbTools.CompanyID)).ToArray
        ' Restoring over the current company must not add a company, so the count is kept to
        ' compare afterwards.
        Dim iCompanies As Integer = dbTools.Database.Query("SELECT CompanyID FROM M_CompanyProfile").Rows.Count

        Assert.Equal({"The import has been completed."}, Restore(sFile, "", False))

        Assert.Equal(dbTools.CompanyID, CStr(BaseDatabase.ProgramGlobal("gCompanyID")))
        Assert.Equal(iCompanies, dbTools.Database.Query("SELECT CompanyID FROM M_CompanyProfile").Rows.Count)
        ' Equal arrays show the restore left each row once; rows appended rather than replaced
        ' would lengthen the arrays and fail.
        Assert.Equal(sBefore, sCompanyRows.Select(Function(sSQL) Rows(sSQL, dbTools.CompanyID)).ToArray)
        Assert.Equal(2, Rows("SELECT Code FROM M_AR_AssetItem WHERE CompanyID = @CompanyID", dbTools.CompanyID).Length)
    End Sub

    <Fact>
    Public Sub BackupRestoredOverTheCurrentCompanyOnADayFirstDecimalCommaCultureKeepsItsRows()
        dbTools.Database.Query("INSERT INTO M_AccCode (CompanyID, Description, GroupType) VALUES (" & dbTools.CompanyID & ", 'Donations', 'PD')")
        ' An amount with a fraction, 250.5, so the decimal separator matters when the file is read
        ' back.
        dbTools.Database.Query("INSERT INTO Trx_NonDeductableExpensesPD (CompanyID, FiscalYear, FiscalMonth, AccCode, Amount) SELECT CompanyID, '2026', '4', MAX(AccCode), 250.5 FROM M_AccCode WHERE CompanyID = " & dbTools.CompanyID & " GROUP BY CompanyID")
        Dim sFile As String = Backup("")
        Dim sBefore()() As String = sCompanyRows.Select(Function(sSQL) Rows(sSQL, dbTools.CompanyID)).ToArray
        ' The user's culture writes 31.01.2026 and 250,50.
        Dim ciUser As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' Under de-DE dates are written day first and decimals with a comma; equal rows afterwards
        ' show the file is read the same way whatever the thread's culture.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Assert.Equal({"The import has been completed."}, Restore(sFile, "", False))
        Finally
            ' The culture is put back in Finally so a failed restore does not leave later tests on
            ' de-DE.
            Threading.Thread.CurrentThread.CurrentCulture = ciUser
        End Try

        Assert.Equal(sBefore, sCompanyRows.Select(Function(sSQL) Rows(sSQL, dbTools.CompanyID)).ToArray)
    End Sub

    <Fact>
    Public Sub BackupThatFailsToReadATableReportsTheErrorAndWritesNoFile()
        ' A table of the database without a CompanyID column: its query fails.
        dbTools.Database.Query("CREATE TABLE Tmp_Notes (Note nvarchar(50) NULL)")
        ' The Finally drops the table even when an assertion fails; left in place, it would make
        ' every later backup fail too.
        Try
            Dim sFolder As String = Path.Combine(dbTools.Folder, Guid.NewGuid.ToString("N"))
            Using scrExport As New ToolWindow(New FinDefTax.T_Export)
                scrExport.Type("txtLocation", sFolder)
                scrExport.Run(Sub() Call New FinDefTax.clsExport().ExportData(CType(scrExport.Form, FinDefTax.T_Export)))
                ' Some message must be shown, and it must not be the completion message.
                Assert.NotEmpty(scrExport.Messages)
                Assert.DoesNotContain("The export has been completed.", scrExport.Messages)
            End Using
            ' GetFiles throws when the folder is missing, so this also requires the export to have
            ' created the folder before failing.
            Assert.Empty(Directory.GetFiles(sFolder, "*.xml"))
        Finally
            dbTools.Database.Query("DROP TABLE Tmp_Notes")
        End Try
    End Sub

    <Fact>
    Public Sub EncryptedBackupRefusesAWrongPassword()
        Dim sFile As String = Backup("secret")
        ' With a password the company name does not appear in the file's text.
        Assert.DoesNotContain("Tools Co", File.ReadAllText(sFile))
        Dim iCompanies As Integer = dbTools.Database.Query("SELECT CompanyID FROM M_CompanyProfile").Rows.Count

        ' A wrong password gives exactly this message and creates no company.
        Assert.Equal({"The password of the backup file is wrong."}, Restore(sFile, "wrong"))
        Assert.Equal(iCompanies, dbTools.Database.Query("SELECT CompanyID FROM M_CompanyProfile").Rows.Count)

        ' The second restore starts from a fresh login, as the test did.
        dbTools.LogIn()
        Assert.Equal({"The import has been completed."}, Restore(sFile, "secret"))
        ' The right password restores the backup as one more company.
        Assert.Equal(iCompanies + 1, dbTools.Database.Query("SELECT CompanyID FROM M_CompanyProfile").Rows.Count)
    End Sub
End Class
