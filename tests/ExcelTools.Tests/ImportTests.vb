Imports System.IO
Imports System.Windows.Forms
Imports NPOI.SS.UserModel
Imports NPOI.XSSF.UserModel
Imports Xunit

''' <summary>
''' The imports and exports of the Excel tools through their controllers, as their screens hand them the
''' workbook's path, the period and the progress bar; the messages they show are read and closed.
''' </summary>
<Collection("Excel")>
Public Class ImportTests

    Private ReadOnly dbExcel As ExcelDatabase
    Private ReadOnly frmHost As New Form
    Private ReadOnly mwMessages As New MessageWatch(frmHost)

    Private Shared ReadOnly sItemHeadings() As String = {"Asset Type Code", "Asset Type Description", "Main Category Code", "Main Category Description", _
        "Sub Category Code", "Sub Category Description", "Asset Item Code", "Asset Item Description", "CA Item Code", "CA Item Description", _
        "Biz Source Code", "Biz Source Description", "Location Code", "Location Description", "Department Code", "Department Description", _
        "Date of Purchase", "CA Class Code", "CA Class Description", "Depreciation Rate (%)", "Depreciation Rate (1) -Numerator", _
        "Depreciation Rate (2) - Denominator", "Type of Financing", "Threshold Amount", "Use Threshold for Depreciation", _
        "Restrict Balance Carry Forward by Threshold", "Minimum Net Book Value Restriction", "Minimum Net Book Value"}

    Public Sub New(ByVal dbFixture As ExcelDatabase)
        dbExcel = dbFixture
    End Sub

    Private Function Location(ByVal sPath As String) As DrateTix.FMerge_TextBox
        Return New DrateTix.FMerge_TextBox With {.Text = sPath}
    End Function

    ''' <summary>The period look-up of a screen, filled as its screen fills it, with the period chosen.</summary>
    Private Function Period(ByVal sMonth As String) As DrateTix.FMerge_LookUp
        Dim cboPeriod As New DrateTix.FMerge_LookUp
        frmHost.Controls.Add(cboPeriod)
        Call New FinDefTax.clsTARAutomationAREntry().gf_IntializeForm(New DrateTix.FMerge_TextBox, cboPeriod, New Label)
        cboPeriod.ReturnID(sMonth, "FiscalMonth")
        Return cboPeriod
    End Function

    Private Function Count(ByVal sSQL As String) As Integer
        Return CInt(dbExcel.Database.Query(sSQL).Rows(0)(0))
    End Function

    <Fact>
    Public Sub ARItemImport_BadRowListedOnErrorList_ThenSavedWhenCorrected()
        dbExcel.Database.Query("INSERT INTO M_AR_RateOfCapitalAllowance (CompanyID, Code, Description, InitialAllowanceRate, AnnualAllowanceRate) VALUES (" & dbExcel.CompanyID & ", 'PM', 'Plant and machinery', 20, 14)")
        Dim sPath As String = dbExcel.Workbook("ARItem.xlsx", "AR_Item_Setup", sItemHeadings, _
            New Object() {"PLANT", "Plant", "MACH", "Machinery", "LATHE", "Lathes", "L1", "Lathe one", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _
                          Nothing, Nothing, Nothing, 10, Nothing, Nothing, 2}, _
            New Object() {"PLANT", "Plant", "MACH", "Machinery", "LATHE", "Lathes", "L2", "Lathe two", "CA-L2", "Lathe two allowance", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _
                          "2026-03-15", "PM", "Plant and machinery", 20, Nothing, Nothing, 1, Nothing, "Y"}, _
            New Object() {"PLANT", "Plant", "MACH", "Machinery", "LATHE", "Lathes", Nothing, "Lathe three", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _
                          Nothing, Nothing, Nothing, 10, Nothing, Nothing, 2})
        Dim clsItem As New FinDefTax.clsTARAutomationARItem
        Dim blnImported As Boolean = True
        mwMessages.Run(Sub() blnImported = clsItem.gf_ImportARCAItem(Location(sPath), New ErrorProvider, New ProgressBar, "T_AR_Automation_ARItem"))

        Assert.False(blnImported)
        Dim lstErrors As List(Of String()) = ExcelDatabase.Sheet(sPath, "ErrorList")
        Assert.Equal(2, lstErrors.Count)
        Assert.Equal({"Index", "Error Link", "Error Message"}, lstErrors(0))
        Assert.Contains("'AR_Item_Setup'!G4", lstErrors(1)(1))
        Assert.Equal("Asset Item Code is missing", lstErrors(1)(2))
        Assert.Equal(0, Count("SELECT COUNT(*) FROM M_AR_AssetItem WHERE CompanyID = " & dbExcel.CompanyID & " AND Code LIKE 'L%'"))

        ' The user fills in the code in the same workbook and imports it again.
        Dim wb As IWorkbook
        Using fs As New FileStream(sPath, FileMode.Open, FileAccess.Read)
            wb = New XSSFWorkbook(fs)
        End Using
        wb.GetSheet("AR_Item_Setup").GetRow(3).CreateCell(6).SetCellValue("L3")
        Using fs As New FileStream(sPath, FileMode.Create)
            wb.Write(fs)
        End Using
        mwMessages.Messages.Clear()
        mwMessages.Run(Sub() blnImported = clsItem.gf_ImportARCAItem(Location(sPath), New ErrorProvider, New ProgressBar, "T_AR_Automation_ARItem"))

        Assert.True(blnImported, String.Join(" | ", mwMessages.Messages))
        Assert.Null(ExcelDatabase.Sheet(sPath, "ErrorList"))
        Dim dtItems As DataTable = dbExcel.Database.Query("SELECT I.Code, S.Code AS SubCat, I.DepreciationRatePercentage FROM M_AR_AssetItem I INNER JOIN M_AR_SubCategory S ON S.Fin_AR_SubCategory_Code = I.Fin_AR_SubCategory_Code WHERE I.CompanyID = " & dbExcel.CompanyID & " AND I.Code LIKE 'L%' ORDER BY I.Code")
        Assert.Equal({"L1", "L2", "L3"}, dtItems.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Code"))).ToArray)
        Assert.All(dtItems.Rows.Cast(Of DataRow), Sub(r) Assert.Equal("LATHE", CStr(r("SubCat"))))
        Assert.Equal(20.0, CDbl(dtItems.Rows(1)("DepreciationRatePercentage")))
        Dim dtCA As DataTable = dbExcel.Database.Query("SELECT C.Code, I.Code AS Item FROM M_AR_CAItem C INNER JOIN M_AR_AssetItem I ON I.Fin_AR_Item_Code = C.Fin_AR_Item_Code WHERE C.CompanyID = " & dbExcel.CompanyID & " AND I.Code LIKE 'L%'")
        Assert.Equal(1, dtCA.Rows.Count)
        Assert.Equal("L2", CStr(dtCA.Rows(0)("Item")))
        Assert.Equal(1, Count("SELECT COUNT(*) FROM M_AR_MainCategory WHERE CompanyID = " & dbExcel.CompanyID & " AND Code = 'MACH'"))

        ' Exported with its data, each item's type of financing is the number the import took it from: L2 (with its CA
        ' item) 1, L1 2.
        Dim sFolder As String = Path.Combine(dbExcel.Folder, "itemexport")
        Directory.CreateDirectory(sFolder)
        mwMessages.Run(Sub() blnImported = clsItem.gf_ExportTemplate(Location(sFolder), New DrateTix.FMerge_TextBox With {.Text = "Items"}, New CheckBox, "T_AR_Automation_ARItem", New CheckBox With {.Checked = True}))
        Assert.True(blnImported, String.Join(" | ", mwMessages.Messages))
        Dim lstExport As List(Of String()) = ExcelDatabase.Sheet(Path.Combine(sFolder, "Items.xls"), "AR_Item_Setup")
        Dim iFinancing As Integer = Array.IndexOf(lstExport(0), "Type of Financing")
        Assert.Equal({"L1 2", "L2 1"}, lstExport.Where(Function(r) r.Length > iFinancing AndAlso {"L1", "L2"}.Contains(r(6))).Select(Function(r) r(6) & " " & r(iFinancing)).ToArray)
    End Sub

    <Fact>
    Public Sub ARItemImport_CellRulesListEachBadRowOnce()
        Dim sPath As String = dbExcel.Workbook("ARItemRules.xlsx", "AR_Item_Setup", sItemHeadings, _
            New Object() {"PLANT", "Plant", "MACH", "Machinery", "PRESS", "Presses", "P1", "Press one", "CA-P1", "Press one allowance", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _
                          "2026-02-01", Nothing, Nothing, 10, Nothing, Nothing, 1}, _
            New Object() {"PLANT", "Plant", "MACH", "Machinery", "PRESS", "Presses", "P2", "Press two", "CA-P2", "Press two allowance", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _
                          "not a date", "PM", "Plant and machinery", 10, Nothing, Nothing, 1}, _
            New Object() {"PLANT", "Plant", "MACH", "Machinery", "PRESS", "Presses", "P3", "Press three", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _
                          Nothing, Nothing, Nothing, 120, Nothing, Nothing, 2}, _
            New Object() {"PLANT", "Plant", "MACH", "Machinery", "PRESS", "Presses", "P4", "Press four", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _
                          Nothing, Nothing, Nothing, 10, Nothing, Nothing, 2, Nothing, "N"})
        Dim blnImported As Boolean = True
        mwMessages.Run(Sub() blnImported = New FinDefTax.clsTARAutomationARItem().gf_ImportARCAItem(Location(sPath), New ErrorProvider, New ProgressBar, "T_AR_Automation_ARItem"))

        Assert.False(blnImported)
        Dim lstErrors As List(Of String()) = ExcelDatabase.Sheet(sPath, "ErrorList").Skip(1).ToList
        Assert.Equal({"R2", "Q3", "T4", "Y5"}, lstErrors.Select(Function(r) r(1).Substring(r(1).LastIndexOf("!") + 1).TrimEnd(""""c, ")"c)).ToArray)
        Assert.Equal("CA Class Code is missing", lstErrors(0)(2))
        Assert.Equal("Please provide a valid date", lstErrors(1)(2))
        Assert.Equal("Rate must not greather than 100", lstErrors(2)(2))
        Assert.StartsWith("You are only allowed to define ""Y""", lstErrors(3)(2))
        Assert.Equal(0, Count("SELECT COUNT(*) FROM M_AR_AssetItem WHERE CompanyID = " & dbExcel.CompanyID & " AND Code LIKE 'P%'"))
    End Sub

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
    Public Sub AREntryImport_SavesTheAssetAndCAEntriesOfThePeriod()
        AssetItem("CAR", "FINTYPE3")
        AssetItem("VAN", "FINTYPE2", "CA-VAN")
        Dim sPath As String = dbExcel.Workbook("AREntry.xlsx", "AR_Item_Entry", sEntryHeadings, _
            New Object() {"CAR", "Item CAR", Nothing, Nothing, Nothing, Nothing, Nothing, 5000, 5000, 0}, _
            New Object() {"VAN", "Item VAN", "CA-VAN", "CA CA-VAN", Nothing, Nothing, Nothing, 8000, 6000, 2000, Nothing, Nothing, Nothing, _
                          Nothing, Nothing, Nothing, 800, 600, 200})
        Dim blnImported As Boolean
        mwMessages.Run(Sub() blnImported = New FinDefTax.clsTARAutomationAREntry().gf_ImportARCAEntry(Location(sPath), New ErrorProvider, Period("1"), New CheckBox, New ProgressBar, "T_AR_Automation_AREntry"))

        Assert.True(blnImported, String.Join(" | ", mwMessages.Messages))
        Assert.Null(ExcelDatabase.Sheet(sPath, "ErrorList"))
        Dim dtEntry As DataTable = dbExcel.Database.Query("SELECT I.Code, B.CodeType, B.DataType, B.Addition FROM Trx_AR_Entry_Main A INNER JOIN Trx_AR_Entry_Detail B ON B.Fin_AR_Entry_Code = A.Fin_AR_Entry_Code INNER JOIN M_AR_AssetItem I ON I.Fin_AR_Item_Code = A.Fin_AR_Item_Code WHERE A.CompanyID = " & dbExcel.CompanyID & " AND A.FiscalYear = '2026' AND A.FiscalMonth = '1' AND B.Addition <> 0 ORDER BY I.Code, B.CodeType, B.DataType")
        Assert.Equal({"CAR CSR QUALIFYING 5000", "VAN AP NONQUALIFYING 200", "VAN AP QUALIFYING 600", "VAN CSR NONQUALIFYING 2000", "VAN CSR QUALIFYING 6000"}, _
                     dtEntry.Rows.Cast(Of DataRow).Select(Function(r) String.Format("{0} {1} {2} {3:0}", r("Code"), r("CodeType"), r("DataType"), r("Addition"))).ToArray)
        Assert.Equal(1, Count("SELECT COUNT(*) FROM Trx_AR_CAEntry_Main A INNER JOIN M_AR_CAItem C ON C.Fin_AR_CAItem_Code = A.Fin_AR_CAItem_Code WHERE C.Code = 'CA-VAN' AND A.FiscalMonth = '1'"))
    End Sub

    Private Shared ReadOnly sMappingHeadings() As String = {"TB Code", "TB Description", "Acc Type", "Acc Category", "Exp Code", "Exp Description", "Business Source", "Location", "Department"}

    <Fact>
    Public Sub COAMapping_ImportedThenExportedThenImportedAgain()
        Dim sPath As String = dbExcel.Workbook("COA.xlsx", "COA", sMappingHeadings, _
            New Object() {"6100", "Entertainment", "Profit/(Loss) Before Taxation", "Non-deductible expenses", "ENT", "Entertainment", Nothing, Nothing, Nothing}, _
            New Object() {"1000", "Cash at bank", "Statement of Financial Position"})
        Dim clsMapping As New FinDefTax.clsTARAutomationMapping
        Dim blnDone As Boolean
        mwMessages.Run(Sub() blnDone = clsMapping.gf_ImportCOAMapping(Location(sPath), New ErrorProvider, New ProgressBar, "T_AR_Automation_Mapping"))
        Assert.True(blnDone, String.Join(" | ", mwMessages.Messages) & String.Join(" / ", If(ExcelDatabase.Sheet(sPath, "ErrorList"), New List(Of String())).Select(Function(r) String.Join(";", r))))
        Dim sQuery As String = "SELECT A.Code, A.AccType, A.AccCat, E.Code AS ExpCode FROM Trx_AR_COAMapping A LEFT JOIN M_AR_AccCode E ON E.Fin_AR_AccCode = A.Fin_AR_AccCode WHERE A.CompanyID = " & dbExcel.CompanyID & " ORDER BY A.Code"
        Dim sSaved() As String = dbExcel.Database.Query(sQuery).Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray)).ToArray
        Assert.Equal({"1000 SOFP  ", "6100 Pb4tax NonDeductExpensesPD ENT"}, sSaved)

        ' Exported to a workbook of its own, the mapping reads back as the same rows.
        Dim sFolder As String = Path.Combine(dbExcel.Folder, "export")
        Directory.CreateDirectory(sFolder)
        mwMessages.Run(Sub() blnDone = clsMapping.gf_ExportTemplate(Location(sFolder), New DrateTix.FMerge_TextBox With {.Text = "Mapping"}, New CheckBox, "T_AR_Automation_Mapping"))
        Assert.True(blnDone, String.Join(" | ", mwMessages.Messages))
        Dim sExport As String = Path.Combine(sFolder, "Mapping.xls")
        Dim lstCOA As List(Of String()) = ExcelDatabase.Sheet(sExport, "COA")
        Assert.Equal(sMappingHeadings, lstCOA(0).Take(9).ToArray)
        Assert.Equal({"6100", "Entertainment", "Profit/(Loss) Before Taxation", "Non-deductible expenses", "ENT", "Entertainment"}, lstCOA(2).Take(6).ToArray)
        Assert.NotNull(ExcelDatabase.Sheet(sExport, "AccType_List"))
        mwMessages.Run(Sub() blnDone = New FinDefTax.clsTARAutomationMapping().gf_ImportCOAMapping(Location(sExport), New ErrorProvider, New ProgressBar, "T_AR_Automation_Mapping"))
        Assert.True(blnDone, String.Join(" | ", mwMessages.Messages) & String.Join(" / ", If(ExcelDatabase.Sheet(sExport, "ErrorList"), New List(Of String())).Select(Function(r) String.Join(";", r))) & String.Join(" / ", ExcelDatabase.Sheet(sExport, "COA").Select(Function(r) String.Join(";", r))))
        Assert.Equal(sSaved, dbExcel.Database.Query(sQuery).Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray)).ToArray)
    End Sub

    <Fact>
    Public Sub TBImport_CodeWithoutMappingListedOnMissingCOA()
        dbExcel.Database.Query("IF NOT EXISTS (SELECT 1 FROM Trx_AR_COAMapping WHERE Code = '2000') INSERT INTO Trx_AR_COAMapping (CompanyID, Code, Description, AccType, AccCat, Fin_AR_AccCode) VALUES (" & dbExcel.CompanyID & ", '2000', 'Trade payables', 'SOFP', NULL, 0)")
        Dim sPath As String = dbExcel.Workbook("TB.xlsx", "TB", {"Code", "Description", "Debit", "Credit"}, _
            New Object() {"2000", "Trade payables", Nothing, 1500}, _
            New Object() {"9999", "Suspense", 40, Nothing})
        Dim blnImported As Boolean = True
        mwMessages.Run(Sub() blnImported = New FinDefTax.clsTARAutomationTBImport().gf_ImportTB(Location(sPath), New ErrorProvider, Period("2"), New ProgressBar, "T_AR_Automation_TBImport"))

        Assert.False(blnImported)
        Dim lstMissing As List(Of String()) = ExcelDatabase.Sheet(sPath, "Missing_COA")
        Assert.True(lstMissing IsNot Nothing, String.Join(" | ", mwMessages.Messages))
        Assert.Contains(lstMissing, Function(r) r.Length >= 2 AndAlso r(0) = "9999" AndAlso r(1) = "Suspense")
        Assert.DoesNotContain(lstMissing, Function(r) r.Length >= 1 AndAlso r(0) = "2000")
        Dim lstErrors As List(Of String()) = ExcelDatabase.Sheet(sPath, "ErrorList")
        Assert.Equal(2, lstErrors.Count)
        Assert.Contains("'TB'!A3", lstErrors(1)(1))
        Assert.Equal("Please assign chart of account mapping", lstErrors(1)(2))
        Assert.Equal(0, Count("SELECT COUNT(*) FROM Trx_AR_TBImport WHERE CompanyID = " & dbExcel.CompanyID))
    End Sub

End Class
