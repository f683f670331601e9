Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports NPOI.SS.UserModel
Imports NPOI.XSSF.UserModel
Imports Xunit

''' <summary>
''' The four Tools → Automation screens as a user works them: opened as the menu opens them, Import or
''' Export chosen, the workbook or folder given as Browse gives it, the screen's own Process button
''' pressed; the messages they show are read and closed.
''' </summary>
<Collection("Excel")>
Public Class ScreenTests

    ''' <summary>
    ''' The shared Excel fixture. Rows saved here stay in the one database for later tests, so each
    ''' test uses item and account codes of its own.
    ''' </summary>
    Private ReadOnly dbExcel As ExcelDatabase

    Public Sub New(ByVal dbFixture As ExcelDatabase)
        dbExcel = dbFixture
        BaseDatabase.ProgramGlobal("AnimatedSplashFrom") = New FinDefTax.Animated
    End Sub

    ''' <summary>The screen's toolbar Process button, pressed; returns the messages it showed.</summary>
    Friend Shared Function Process(ByVal scr As Screen) As String
        Dim btnProcess As Control = scr.Control("tlbBsForm").Controls.Find("btnProcess", True)(0)
        scr.Messages.Clear()
        scr.Run(Sub()
                    btnProcess.GetType.GetMethod("PerformClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(btnProcess, Nothing)
                    Application.DoEvents()
                End Sub)
        Return String.Join(" | ", scr.Messages)
    End Function

    ''' <summary>The workbook processed on the screen, refused; the one error its ErrorList sheet lists at the cell.</summary>
    Private Shared Function RefusedAt(ByVal scr As Screen, ByVal sPath As String, ByVal sCell As String) As String
        scr.Type("txtDefaultLoc", sPath)
        Assert.Contains("One or more cells contain error", Process(scr))
        Dim lstErrors As List(Of String()) = ExcelDatabase.Sheet(sPath, "ErrorList")
        Assert.Equal(2, lstErrors.Count)
        Assert.Contains(sCell, lstErrors(1)(1))
        Return lstErrors(1)(2)
    End Function

    ''' <summary>
    ''' Runs through scr.Run. A control that is not a RadioButton is cast to CheckBox, so any other
    ''' control type throws.
    ''' </summary>
    Private Shared Sub Check(ByVal scr As Screen, ByVal sBox As String, ByVal blnChecked As Boolean)
        scr.Run(Sub()
                    Dim ctl As Control = scr.Control(sBox)
                    If TypeOf ctl Is RadioButton Then CType(ctl, RadioButton).Checked = blnChecked Else CType(ctl, CheckBox).Checked = blnChecked
                End Sub)
    End Sub

    ''' <summary>
    ''' The first cell of the first row. sSQL must return at least one row.
    ''' </summary>
    Private Function Count(ByVal sSQL As String) As Integer
        Return CInt(dbExcel.Database.Query(sSQL).Rows(0)(0))
    End Function

    ''' <summary>A folder not made yet, as Browse gives it (the chosen folder and "\Export"): the export makes it.</summary>
    Private Function ExportFolder(ByVal sName As String) As String
        Return Path.Combine(dbExcel.Folder, sName, "Export")
    End Function

    ''' <summary>Changes a sheet of a saved workbook, as the user mends it.</summary>
    Private Shared Sub Mend(ByVal sPath As String, ByVal sSheet As String, ByVal actChange As Action(Of ISheet))
        Dim wb As IWorkbook
        Using fs As New FileStream(sPath, FileMode.Open, FileAccess.Read)
            wb = New XSSFWorkbook(fs)
        End Using
        actChange(wb.GetSheet(sSheet))
        Using fs As New FileStream(sPath, FileMode.Create)
            wb.Write(fs)
        End Using
    End Sub

    ''' <summary>
    ''' 28 columns, zero-based: 6 (G) is Asset Item Code, 8 (I) is CA Item Code, 16 (Q) the date, 17
    ''' (R) the class code, 19 (T) the rate, 20/21 (U/V) the fraction, 22 (W) the financing and 24
    ''' (Y) Use Threshold for Depreciation.
    ''' </summary>
    Private Shared ReadOnly sItemHeadings() As String = {"Asset Type Code", "Asset Type Description", "Main Category Code", "Main Category Description", _
        "Sub Category Code", "Sub Category Description", "Asset Item Code", "Asset Item Description", "CA Item Code", "CA Item Description", _
        "Biz Source Code", "Biz Source Description", "Location Code", "Location Description", "Department Code", "Department Description", _
        "Date of Purchase", "CA Class Code", "CA Class Description", "Depreciation Rate (%)", "Depreciation Rate (1) -Numerator", _
        "Depreciation Rate (2) - Denominator", "Type of Financing", "Threshold Amount", "Use Threshold for Depreciation", _
        "Restrict Balance Carry Forward by Threshold", "Minimum Net Book Value Restriction", "Minimum Net Book Value"}

    <Fact>
    Public Sub ARItemScreen_BadRowRefused_ThenImported_ThenExportedWithTheCompanysItems()
        ' Class PM, which the L2 row names by code and description.
        dbExcel.Database.Query("INSERT INTO M_AR_RateOfCapitalAllowance (CompanyID, Code, Description, InitialAllowanceRate, AnnualAllowanceRate) VALUES (" & dbExcel.CompanyID & ", 'PM', 'Plant and machinery', 20, 14)")
        ' The heading row is sheet row 1, so the three items are rows 2 to 4. L1 has a rate and no
        ' CA item. L2 has CA-L2, class PM, financing 1 and "Y". The third row has no item code, so
        ' the error is at G4.
        Dim sPath As String = dbExcel.Workbook("ARItem.xlsx", "AR_Item_Setup", sItemHeadings, _
            New Object() {"PLANT", "Plant", "MACH", "Machinery", "LATHE", "Lathes", "L1", "Lathe one", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _
                          Nothing, Nothing, Nothing, 10, Nothing, Nothing, 2}, _
            New Object() {"PLANT", "Plant", "MACH", "Machinery", "LATHE", "Lathes", "L2", "Lathe two", "CA-L2", "Lathe two allowance", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _
                          "2026-03-15", "PM", "Plant and machinery", 20, Nothing, Nothing, 1, Nothing, "Y"}, _
            New Object() {"PLANT", "Plant", "MACH", "Machinery", "LATHE", "Lathes", Nothing, "Lathe three", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _
                          Nothing, Nothing, Nothing, 10, Nothing, Nothing, 2})
        Using scr As New Screen(New FinDefTax.T_AR_Automation_ARItem)
            ' The Details tab is visible when the screen opens.
            Assert.True(scr.Control("tabpDetails").Visible)
            Assert.Equal("Asset Item Code is missing", RefusedAt(scr, sPath, "'AR_Item_Setup'!G4"))
            ' The two valid rows are not saved either. One refused row keeps the whole workbook
            ' out.
            Assert.Equal(0, Count("SELECT COUNT(*) FROM M_AR_AssetItem WHERE CompanyID = " & dbExcel.CompanyID & " AND Code LIKE 'L%'"))

            ' The user fills in the code in the same workbook and imports it again.
            Mend(sPath, "AR_Item_Setup", Sub(ws) ws.GetRow(3).CreateCell(6).SetCellValue("L3"))
            Dim sMessages As String = Process(scr)
            ' After a clean import the workbook no longer has an ErrorList sheet.
            Assert.Null(ExcelDatabase.Sheet(sPath, "ErrorList"))
            Dim dtItems As DataTable = dbExcel.Database.Query("SELECT I.Code, S.Code AS SubCat, I.DepreciationRatePercentage FROM M_AR_AssetItem I INNER JOIN M_AR_SubCategory S ON S.Fin_AR_SubCategory_Code = I.Fin_AR_SubCategory_Code WHERE I.CompanyID = " & dbExcel.CompanyID & " AND I.Code LIKE 'L%' ORDER BY I.Code")
            Assert.True(dtItems.Rows.Count = 3, sMessages)
            Assert.Equal({"L1", "L2", "L3"}, dtItems.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Code"))).ToArray)
            Assert.All(dtItems.Rows.Cast(Of DataRow), Sub(r) Assert.Equal("LATHE", CStr(r("SubCat"))))
            ' Row 1 in Code order is L2, whose rate of 20 came from the workbook.
            Assert.Equal(20.0, CDbl(dtItems.Rows(1)("DepreciationRatePercentage")))
            Dim dtCA As DataTable = dbExcel.Database.Query("SELECT C.Code, I.Code AS Item FROM M_AR_CAItem C INNER JOIN M_AR_AssetItem I ON I.Fin_AR_Item_Code = C.Fin_AR_Item_Code WHERE C.CompanyID = " & dbExcel.CompanyID & " AND I.Code LIKE 'L%'")
            ' Only L2 named a CA item, so only one CA item row is linked to these items.
            Assert.Equal({"CA-L2 L2"}, dtCA.Rows.Cast(Of DataRow).Select(Function(r) r("Code") & " " & r("Item")).ToArray)

            ' Exported with the existing data, the workbook lists the company's items.
            Check(scr, "rbtnExport", True)
            scr.Type("txtDefaultLoc", ExportFolder("item-export"))
            Check(scr, "chkIncludeData", True)
            sMessages = Process(scr)
            ' With no file name given, the export uses this default name inside the chosen folder.
            Dim sExport As String = Path.Combine(ExportFolder("item-export"), "FinDeferTax - AR_CA_Item_Setup.xls")
            Assert.True(File.Exists(sExport), sMessages)
            Dim lstItems As List(Of String()) = ExcelDatabase.Sheet(sExport, "AR_Item_Setup")
            Assert.Equal(sItemHeadings.Take(10).ToArray, lstItems(0).Take(10).ToArray)
            ' Rows are filtered to codes starting with "L" because the export also lists the
            ' company's items from other tests.
            Assert.Equal({"L1", "L2", "L3"}, lstItems.Skip(1).Where(Function(r) r.Length > 6 AndAlso r(6).StartsWith("L")).Select(Function(r) r(6)).OrderBy(Function(s) s).ToArray)
            ' L2's row keeps its CA item, its sub-category and financing "1".
            Assert.Contains(lstItems, Function(r) r.Length > 22 AndAlso r(6) = "L2" AndAlso r(8) = "CA-L2" AndAlso r(4) = "LATHE" AndAlso r(22) = "1")
            ' The type of financing as the import reads it: 1 hire purchase (with its CA item), 2 finance lease.
            Assert.Contains(lstItems, Function(r) r.Length > 22 AndAlso r(6) = "L1" AndAlso r(22) = "2")
        End Using
    End Sub

    ''' <summary>
    ''' The percentage cell (T) is blank, and U and V hold 1 and 4. The saved numerator and
    ''' denominator are compared as decimals.
    ''' </summary>
    <Fact>
    Public Sub ARItemScreen_ImportsARateGivenAsAFraction()
        ' No percentage: the rate is the numerator over the denominator, 1/4.
        Dim sPath As String = dbExcel.Workbook("ARItemFraction.xlsx", "AR_Item_Setup", sItemHeadings, _
            New Object() {"TOOL", "Tools", "HAND", "Hand tools", "FRAC", "By fraction", "FR1", "Fraction one", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _
                          Nothing, Nothing, Nothing, Nothing, 1, 4, 2})
        Using scr As New Screen(New FinDefTax.T_AR_Automation_ARItem)
            scr.Type("txtDefaultLoc", sPath)
            Dim sMessages As String = Process(scr)
            Dim dtItem As DataTable = dbExcel.Database.Query("SELECT DepreciationRateNumerator, DepreciationRateDenominator FROM M_AR_AssetItem WHERE CompanyID = " & dbExcel.CompanyID & " AND Code = 'FR1'")
            Assert.True(dtItem.Rows.Count = 1, sMessages)
            Assert.Equal({1D, 4D}, {CDec(dtItem.Rows(0)(0)), CDec(dtItem.Rows(0)(1))})
        End Using
    End Sub

    ''' <summary>
    ''' One fault per row: R2 is a CA item without a class code, Q3 an unreadable date, T4 a rate of
    ''' 120 and Y5 an "N" in the Y column.
    ''' </summary>
    <Fact>
    Public Sub ARItemScreen_CellRulesListEachBadRowOnce()
        Dim sPath As String = dbExcel.Workbook("ARItemRules.xlsx", "AR_Item_Setup", sItemHeadings, _
            New Object() {"PLANT", "Plant", "MACH", "Machinery", "PRESS", "Presses", "P1", "Press one", "CA-P1", "Press one allowance", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _
                          "2026-02-01", Nothing, Nothing, 10, Nothing, Nothing, 1}, _
            New Object() {"PLANT", "Plant", "MACH", "Machinery", "PRESS", "Presses", "P2", "Press two", "CA-P2", "Press two allowance", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _
                          "not a date", "PM", "Plant and machinery", 10, Nothing, Nothing, 1}, _
            New Object() {"PLANT", "Plant", "MACH", "Machinery", "PRESS", "Presses", "P3", "Press three", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _
                          Nothing, Nothing, Nothing, 120, Nothing, Nothing, 2}, _
            New Object() {"PLANT", "Plant", "MACH", "Machinery", "PRESS", "Presses", "P4", "Press four", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _
                          Nothing, Nothing, Nothing, 10, Nothing, Nothing, 2, Nothing, "N"})
        Using scr As New Screen(New FinDefTax.T_AR_Automation_ARItem)
            scr.Type("txtDefaultLoc", sPath)
            Assert.Contains("One or more cells contain error", Process(scr))
        End Using
        Dim lstErrors As List(Of String()) = ExcelDatabase.Sheet(sPath, "ErrorList").Skip(1).ToList
        ' Keeps the text after the last "!" and trims any trailing quote or bracket, leaving the
        ' bare cell name. The errors are listed in sheet row order.
        Assert.Equal({"R2", "Q3", "T4", "Y5"}, lstErrors.Select(Function(r) r(1).Substring(r(1).LastIndexOf("!") + 1).TrimEnd(""""c, ")"c)).ToArray)
        Assert.Equal("CA Class Code is missing", lstErrors(0)(2))
        Assert.Equal("Please provide a valid date", lstErrors(1)(2))
        ' The expected messages must match the screen's wording exactly, spelling included.
        Assert.Equal("Rate must not greather than 100", lstErrors(2)(2))
        Assert.StartsWith("You are only allowed to define ""Y""", lstErrors(3)(2))
        ' Four refused rows save none of the P items.
        Assert.Equal(0, Count("SELECT COUNT(*) FROM M_AR_AssetItem WHERE CompanyID = " & dbExcel.CompanyID & " AND Code LIKE 'P%'"))
    End Sub

    ''' <summary>
    ''' 22 columns, zero-based: 0 to 3 are the item and CA item. 7 to 9 are cost additions (total,
    ''' qualifying, non-qualifying), and 16 to 18 are accumulated depreciation additions.
    ''' </summary>
    Private Shared ReadOnly sEntryHeadings() As String = {"Asset Item Code", "Asset Item Description", "CA Item Code", "CA Item Description", _
        "At Cost/Valuation - Historical Adj_(Total)", "At Cost/Valuation - Historical Adj_(Qualifying)", "At Cost/Valuation - Historical Adj_(Non-Qualifying)", _
        "At Cost/Valuation - Additions_(Total)", "At Cost/Valuation - Additions_(Qualifying)", "At Cost/Valuation - Additions_(Non-Qualifying)", _
        "At Cost/Valuation - Adj/ (Impairment)_(Total)", "At Cost/Valuation - Adj/ (Impairment)_(Qualifying)", "At Cost/Valuation - Adj/ (Impairment)_(Non-Qualifying)", _
        "Acc Depn - Historical Adj_(Total)", "Acc Depn - Historical Adj_(Qualifying)", "Acc Depn - Historical Adj_(Non-Qualifying)", _
        "Acc Depn - Additions_(Total)", "Acc Depn - Additions_(Qualifying)", "Acc Depn - Additions_(Non-Qualifying)", _
        "Acc Depn - Adj/ (Impairment)_(Non-Qualifying)", "Qualifying Expenditure Historical Adj", "Residual Expenditure Historical Adj"}

    ''' <summary>An asset item of its own sub-category (and a CA item when given), as the master screens leave them.</summary>
    Private Sub AssetItem(ByVal sCode As String, ByVal sFinancing As String, Optional ByVal sCAItem As String = Nothing)
        Dim db As BaseDatabase = dbExcel.Database
        Dim sCo As String = dbExcel.CompanyID
        db.Query("INSERT INTO M_AR_AssetsType (CompanyID, Code, Description) VALUES (" & sCo & ", 'T" & sCode & "', 'Type " & sCode & "')")
        db.Query("INSERT INTO M_AR_MainCategory (CompanyID, Code, Description, Fin_AR_AssetType_Code) SELECT " & sCo & ", 'M" & sCode & "', 'Main " & sCode & "', MAX(Fin_AR_AssetType_Code) FROM M_AR_AssetsType")
        db.Query("INSERT INTO M_AR_SubCategory (CompanyID, Code, Description, Fin_AR_MainCategory_Code) SELECT " & sCo & ", 'S" & sCode & "', 'Sub " & sCode & "', MAX(Fin_AR_MainCategory_Code) FROM M_AR_MainCategory")
        db.Query("INSERT INTO M_AR_AssetItem (CompanyID, Fin_AR_SubCategory_Code, Code, Description, TypeOfFinancingCode) SELECT " & sCo & ", MAX(Fin_AR_SubCategory_Code), '" & sCode & "', 'Item " & sCode & "', '" & sFinancing & "' FROM M_AR_SubCategory")
        If sCAItem IsNot Nothing Then
            db.Query("INSERT INTO M_AR_CAItem (CompanyID, Code, Description, Fin_AR_Item_Code, DateOfPurchase) SELECT " & sCo & ", '" & sCAItem & "', 'CA " & sCAItem & "', MAX(Fin_AR_Item_Code), '2026-01-05' FROM M_AR_AssetItem")
        End If
    End Sub

    <Fact>
    Public Sub AREntryScreen_UnknownItemRefused_ThenEntriesOfThePeriodImported_ThenExported()
        ' CAR has no CA item. VAN has CA-VAN, whose CA entry is counted later.
        AssetItem("CAR", "FINTYPE3")
        AssetItem("VAN", "FINTYPE2", "CA-VAN")
        ' CAR adds 5000, all qualifying. VAN adds 8000 at cost (6000/2000) and 800 of depreciation
        ' (600/200). BUS is no item, so the error is at A4.
        Dim sPath As String = dbExcel.Workbook("AREntry.xlsx", "AR_Item_Entry", sEntryHeadings, _
            New Object() {"CAR", "Item CAR", Nothing, Nothing, Nothing, Nothing, Nothing, 5000, 5000, 0}, _
            New Object() {"VAN", "Item VAN", "CA-VAN", "CA CA-VAN", Nothing, Nothing, Nothing, 8000, 6000, 2000, Nothing, Nothing, Nothing, _
                          Nothing, Nothing, Nothing, 800, 600, 200}, _
            New Object() {"BUS", "Item BUS", Nothing, Nothing, Nothing, Nothing, Nothing, 100, 100, 0})
        ' Only non-zero additions of 2026 period 1, ordered so the expected list below is in a
        ' fixed order.
        Dim sEntries As String = "SELECT I.Code, B.CodeType, B.DataType, B.Addition FROM Trx_AR_Entry_Main A INNER JOIN Trx_AR_Entry_Detail B ON B.Fin_AR_Entry_Code = A.Fin_AR_Entry_Code INNER JOIN M_AR_AssetItem I ON I.Fin_AR_Item_Code = A.Fin_AR_Item_Code WHERE A.CompanyID = " & dbExcel.CompanyID & " AND A.FiscalYear = '2026' AND A.FiscalMonth = '1' AND B.Addition <> 0 ORDER BY I.Code, B.CodeType, B.DataType"
        Using scr As New Screen(New FinDefTax.T_AR_Automation_AREntry)
            Assert.True(scr.Control("tabpDetails").Visible)
            scr.Pick("cboPeriod", "1", "FiscalMonth")
            Assert.StartsWith("This Asset Item code or description doesn", RefusedAt(scr, sPath, "'AR_Item_Entry'!A4"))
            Assert.Equal(0, dbExcel.Database.Query(sEntries).Rows.Count)

            ' The unknown item's row taken out, the period's entries are saved.
            Mend(sPath, "AR_Item_Entry", Sub(ws) ws.RemoveRow(ws.GetRow(3)))
            Dim sMessages As String = Process(scr)
            ' Cost additions are stored as CSR rows and depreciation additions as AP rows, split
            ' into QUALIFYING and NONQUALIFYING. CAR's zero non-qualifying amount is filtered out
            ' by the query.
            Assert.Equal({"CAR CSR QUALIFYING 5000", "VAN AP NONQUALIFYING 200", "VAN AP QUALIFYING 600", "VAN CSR NONQUALIFYING 2000", "VAN CSR QUALIFYING 6000"}, _
                         dbExcel.Database.Query(sEntries).Rows.Cast(Of DataRow).Select(Function(r) String.Format("{0} {1} {2} {3:0}", r("Code"), r("CodeType"), r("DataType"), r("Addition"))).ToArray)
            ' CA-VAN gets one CA entry for period 1.
            Assert.Equal(1, Count("SELECT COUNT(*) FROM Trx_AR_CAEntry_Main A INNER JOIN M_AR_CAItem C ON C.Fin_AR_CAItem_Code = A.Fin_AR_CAItem_Code WHERE C.Code = 'CA-VAN' AND A.FiscalMonth = '1'"))

            ' Exported with the period's data, the workbook holds the items' entries.
            Check(scr, "rbtnExport", True)
            scr.Type("txtDefaultLoc", ExportFolder("entry-export"))
            ' The period is picked again after switching to Export, because the export with data
            ' is for that period.
            scr.Pick("cboPeriod", "1", "FiscalMonth")
            Check(scr, "chkIncludeData", True)
            sMessages = Process(scr)
            ' The export's file name is not assumed: the new folder must hold exactly one file.
            Dim sExport As String = Directory.GetFiles(ExportFolder("entry-export")).SingleOrDefault
            Assert.True(sExport IsNot Nothing, sMessages)
            Dim lstEntries As List(Of String()) = ExcelDatabase.Sheet(sExport, "AR_Item_Entry")
            Assert.Equal(sEntryHeadings.Take(4).ToArray, lstEntries(0).Take(4).ToArray)
            ' VAN's total cost addition (column H) comes back as 8000.
            Assert.Contains(lstEntries, Function(r) r.Length > 9 AndAlso r(0) = "VAN" AndAlso r(2) = "CA-VAN" AndAlso r(7).Replace(",", "").StartsWith("8000"))
            Assert.Contains(lstEntries, Function(r) r.Length > 8 AndAlso r(0) = "CAR" AndAlso r(8).Replace(",", "").StartsWith("5000"))
        End Using
    End Sub

    Private Shared ReadOnly sMappingHeadings() As String = {"TB Code", "TB Description", "Acc Type", "Acc Category", "Exp Code", "Exp Description", "Business Source", "Location", "Department"}

    <Fact>
    Public Sub MappingScreen_WrongAccTypeRefused_ThenImported_ThenExportedAndImportedAgain()
        ' 6100 is a profit-and-loss row with category and expense code ENT. 1000 is a SOFP row.
        ' 1100 has an account type the screen does not accept, at C4.
        Dim sPath As String = dbExcel.Workbook("COA.xlsx", "COA", sMappingHeadings, _
            New Object() {"6100", "Entertainment", "Profit/(Loss) Before Taxation", "Non-deductible expenses", "ENT", "Entertainment", Nothing, Nothing, Nothing}, _
            New Object() {"1000", "Cash at bank", "Statement of Financial Position"}, _
            New Object() {"1100", "Petty cash", "Cash and more"})
        Dim sQuery As String = "SELECT A.Code, A.AccType, A.AccCat, E.Code AS ExpCode FROM Trx_AR_COAMapping A LEFT JOIN M_AR_AccCode E ON E.Fin_AR_AccCode = A.Fin_AR_AccCode WHERE A.CompanyID = " & dbExcel.CompanyID & " AND A.Code IN ('1000', '1100', '6100') ORDER BY A.Code"
        Using scr As New Screen(New FinDefTax.T_AR_Automation_Mapping)
            Assert.True(scr.Control("tabpDetails").Visible)
            ' The expected text is copied exactly as the screen shows it, with doubled single
            ' quotes.
            Assert.StartsWith("You are just allowed to define ''Profit/(Loss) Before Taxation''", RefusedAt(scr, sPath, "'COA'!C4"))
            Assert.Equal(0, dbExcel.Database.Query(sQuery).Rows.Count)

            ' Cell C4 (row 3, cell 2, zero-based) gets an accepted account type.
            Mend(sPath, "COA", Sub(ws) ws.GetRow(3).CreateCell(2).SetCellValue("Statement of Financial Position"))
            Dim sMessages As String = Process(scr)
            Dim sSaved() As String = dbExcel.Database.Query(sQuery).Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray)).ToArray
            ' The display texts are stored as codes: "Profit/(Loss) Before Taxation" as Pb4tax,
            ' the category as NonDeductExpensesPD and the financial position as SOFP. A SOFP row's
            ' empty category and expense code leave two trailing blanks after the join.
            Assert.True({"1000 SOFP  ", "1100 SOFP  ", "6100 Pb4tax NonDeductExpensesPD ENT"}.SequenceEqual(sSaved), sMessages & " / " & String.Join(" / ", sSaved))

            ' Exported to a workbook of its own, the mapping reads back as the same rows.
            Check(scr, "rbtnExport", True)
            scr.Type("txtDefaultLoc", ExportFolder("coa-export"))
            ' With the default name off, txtFileName gives the export's name, Mapping.xls.
            Check(scr, "chkDefaultName", False)
            scr.Type("txtFileName", "Mapping")
            sMessages = Process(scr)
            Dim sExport As String = Path.Combine(ExportFolder("coa-export"), "Mapping.xls")
            Assert.True(File.Exists(sExport), sMessages)
            Dim lstCOA As List(Of String()) = ExcelDatabase.Sheet(sExport, "COA")
            Assert.Equal(sMappingHeadings, lstCOA(0).Take(9).ToArray)
            ' The export writes the display texts back, not the stored codes, so the file can be
            ' imported again.
            Assert.Contains(lstCOA, Function(r) r.Take(6).SequenceEqual({"6100", "Entertainment", "Profit/(Loss) Before Taxation", "Non-deductible expenses", "ENT", "Entertainment"}))
            Check(scr, "rbtnImport", True)
            scr.Type("txtDefaultLoc", sExport)
            sMessages = Process(scr)
            Assert.Null(ExcelDatabase.Sheet(sExport, "ErrorList"))
            ' Importing the export again leaves the same three rows, with nothing added or
            ' changed.
            Assert.Equal(sSaved, dbExcel.Database.Query(sQuery).Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray)).ToArray)
        End Using
    End Sub

    <Fact>
    Public Sub TBImportScreen_CodeWithoutMappingRefused_ThenPeriodsBalancesImported()
        ' The shared database may already hold these codes, so they are inserted only when no
        ' company has them.
        For Each sCode As String In {"2000", "4000"}
            dbExcel.Database.Query("IF NOT EXISTS (SELECT 1 FROM Trx_AR_COAMapping WHERE Code = '" & sCode & "') INSERT INTO Trx_AR_COAMapping (CompanyID, Code, Description, AccType, AccCat, Fin_AR_AccCode) VALUES (" & dbExcel.CompanyID & ", '" & sCode & "', 'Account " & sCode & "', 'SOFP', NULL, 0)")
        Next
        ' 2000 and 4000 are mapped and 9999 is not, so the error is at A4.
        Dim sPath As String = dbExcel.Workbook("TB.xlsx", "TB", {"Code", "Description", "Debit", "Credit"}, _
            New Object() {"2000", "Trade payables", Nothing, 1500}, _
            New Object() {"4000", "Sales", 1500, Nothing}, _
            New Object() {"9999", "Suspense", 40, Nothing})
        Using scr As New Screen(New FinDefTax.T_AR_Automation_TBImport)
            Assert.True(scr.Control("tabpDetails").Visible)
            scr.Pick("cboPeriod", "2", "FiscalMonth")
            Assert.Equal("Please assign chart of account mapping", RefusedAt(scr, sPath, "'TB'!A4"))
            ' Missing_COA lists the unmapped code with its description and leaves mapped codes
            ' out.
            Dim lstMissing As List(Of String()) = ExcelDatabase.Sheet(sPath, "Missing_COA")
            Assert.Contains(lstMissing, Function(r) r.Length >= 2 AndAlso r(0) = "9999" AndAlso r(1) = "Suspense")
            Assert.DoesNotContain(lstMissing, Function(r) r.Length >= 1 AndAlso r(0) = "2000")
            ' Counted over the whole company, which relies on other tests deleting the trial
            ' balances they import.
            Assert.Equal(0, Count("SELECT COUNT(*) FROM Trx_AR_TBImport WHERE CompanyID = " & dbExcel.CompanyID))

            ' The suspense row taken out, the period's balances are saved.
            Mend(sPath, "TB", Sub(ws) ws.RemoveRow(ws.GetRow(3)))
            Dim sMessages As String = Process(scr)
            Dim dtTB As DataTable = dbExcel.Database.Query("SELECT TBCode, FiscalMonth, Debit, Credit FROM Trx_AR_TBImport WHERE CompanyID = " & dbExcel.CompanyID & " ORDER BY TBCode")
            ' Saved under period 2, with an empty side stored as 0.
            Assert.True({"2000 2 0 1500", "4000 2 1500 0"}.SequenceEqual(dtTB.Rows.Cast(Of DataRow).Select(Function(r) String.Format("{0} {1} {2:0} {3:0}", r.ItemArray))), sMessages)
        End Using
    End Sub

End Class
