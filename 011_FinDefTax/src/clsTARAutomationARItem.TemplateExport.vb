' Exports the AR capital allowance item setup to Excel, either by copying a blank template from
' the application's Template folder or, when data is requested, by filling dtExportMain from the
' database and rendering a report to an .xls workbook. gf_ExportTemplate drives the flow: it
' resolves the file name and confirms any overwrite. For the data path it then calls
' gf_ClearDatatable, gf_InitializeExportDataTable, the report export and gf_ChangeWorksheetName,
' in that order, since each step relies on the one before. Each path ends with an audit trail
' insert. Failures are reported through gclsError and turn the result to False.
Imports System.Data.SqlClient
Imports System.IO
Imports DrateTix
Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class clsTARAutomationARItem
    Inherits clsData

#Region "Export"

    ''' <summary>
    ''' Returns True unless the user declines an overwrite, a later step returns False, or an
    ''' exception is caught here. The controls are passed ByRef but are only read.
    ''' </summary>
    Public Function gf_ExportTemplate(ByRef txtDefaultLoc As FMerge_TextBox _
                                     , ByRef txtFileName As FMerge_TextBox _
                                     , ByRef chkDefaultName As CheckBox _
                                     , ByRef sFormName As String _
                                     , ByRef chkIncludeData As CheckBox) As Boolean

        Try
            gf_ExportTemplate = True

            Dim sFileType As String
            Dim strExportPath As String = txtDefaultLoc.Text.Trim
            Dim strFileName As String
            Dim bDefaultNamingFlag As Boolean

            ' The default name is used when the box is ticked or when the typed name is empty or
            ' only whitespace.
            bDefaultNamingFlag = chkDefaultName.Checked Or txtFileName.Text.Trim = ""

            If bDefaultNamingFlag = True Then
                strFileName = "FinDeferTax - AR_CA_Item_Setup"
            Else
                strFileName = txtFileName.Text.Trim
                ' Removes a trailing Excel extension, ignoring case, so that the one appended
                ' later is not doubled. For example, "Items.XLSX" becomes "Items", and
                ' "a.xls.xlsx" loses ".xlsx" here and then ".xls" on the next line, leaving "a".
                strFileName = System.Text.RegularExpressions.Regex.Replace(strFileName, "\.xlsx$", "", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                strFileName = System.Text.RegularExpressions.Regex.Replace(strFileName, "\.xls$", "", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            End If

            ' The blank template is an .xlsx file, while the data export is .xls. The overwrite
            ' check below and gf_ChangeWorksheetName both build their paths from this choice.
            If Not chkIncludeData.Checked Then sFileType = "xlsx" Else sFileType = "xls"

            clsExtended.gs_ReplaceFileNameNotAllowSpecialChar(strFileName)

            ' The existence check uses the extension chosen above, so an .xlsx file does not
            ' trigger the prompt for a data export. Declining returns False before anything is
            ' written.
            If File.Exists(strExportPath & "\" & strFileName & "." & sFileType) Then
                Dim sYesNo As Windows.Forms.DialogResult
                sYesNo = gclsError.gf_DialogResult("OverWriteExcel")
                If sYesNo <> Windows.Forms.DialogResult.Yes Then
                    gclsError.gf_ErrorHandler("NoOverWriteExcel", MessageBoxButtons.OK, MessageBoxIcon.Information, True)
                    gf_ExportTemplate = False
                    Exit Function
                End If
            End If

            If Not chkIncludeData.Checked Then

                ' The copy overwrites any existing file because the user has already confirmed.
                ' The source is always the fixed template name, whatever name the user chose.
                File.Copy(Application.StartupPath & "\Template\FinDeferTax - AR_CA_Item_Setup.xlsx", strExportPath & "\" & strFileName & ".xlsx", True)

                If clsExtended.gf_AuditTrialInsert(sFormName, strExportPath, strFileName & ".xlsx", "", "", "", "", "", "", "", "", "", "", "Export", False) = False Then
                    gf_ExportTemplate = False
                    Exit Function
                End If

            Else

                ' Rebuilds the schema and drops rows from any earlier export, so repeated exports
                ' do not accumulate rows.
                gf_ClearDatatable() ' Clear datatable

                ' A False here means the stored procedure call or the row copy threw. An empty
                ' result still returns True and exports an empty sheet.
                If gf_InitializeExportDataTable() = False Then ' Fill data
                    gf_ExportTemplate = False
                    Exit Function
                End If

                Dim sFilter As String = ""

                ' A new report viewer is created for each export. The report file, dataset name,
                ' folder and company name are fixed values passed straight to gclsReport.
                Dim rviewer As Microsoft.Reporting.WinForms.ReportViewer = New Microsoft.Reporting.WinForms.ReportViewer
                Dim sReportFileName As String = "Rpt_AR_ARCAItemExport.rdlc"
                Dim sDatasetName As String = "DS_Temp_Rpt_QuanliyingSummary"
                Dim sReportFolder As String = "NTFSAutomation"
                Dim sCompanyName As String = "ABC"

                ' The next step opens strExportPath\strFileName.xls, so this call must write the
                ' rendered workbook under exactly that path and name.
                globalModule.gclsReport.gf_ExecuteExcel(True, rviewer, lDSExport, sReportFolder, sDatasetName, sReportFileName, strFileName, sCompanyName, sFilter, strExportPath, "")

                If gf_ChangeWorksheetName(strExportPath, strFileName) = False Then
                    gf_ExportTemplate = False
                    Exit Function
                End If

                If clsExtended.gf_AuditTrialInsert(sFormName, strExportPath, strFileName, "", "", "", "", "", "", "", "", "", "", "Export", False) = False Then
                    gf_ExportTemplate = False
                    Exit Function
                End If
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, False)
            gf_ExportTemplate = False
        End Try

    End Function

    ''' <summary>
    ''' Resets dtExportMain to a fixed 28-column schema. The column names must match the source
    ''' column names read in gf_InitializeExportDataTable, because rows are copied by name. Any
    ''' exception is swallowed, so the caller cannot tell whether the schema was built.
    ''' </summary>
    Private Sub gf_ClearDatatable()
        Try

            dtExportMain.Rows.Clear()
            dtExportMain.Columns.Clear()

            With dtExportMain
                .Columns.Add("AssetTypeCode", System.Type.GetType("System.String")).Caption = "Asset Type Code"
                .Columns.Add("AssetType", System.Type.GetType("System.String")).Caption = "Asset Type Description"
                .Columns.Add("MainCatCode", System.Type.GetType("System.String")).Caption = "Main Category Code"
                .Columns.Add("MainCat", System.Type.GetType("System.String")).Caption = "Main Category Description"
                .Columns.Add("SubCatCode", System.Type.GetType("System.String")).Caption = "Sub Category Code"
                .Columns.Add("SubCat", System.Type.GetType("System.String")).Caption = "Sub Category Description"
                .Columns.Add("AssetItemCode", System.Type.GetType("System.String")).Caption = "Asset Item Code"
                .Columns.Add("AssetItem", System.Type.GetType("System.String")).Caption = "Asset Item Description"
                .Columns.Add("CAItemCode", System.Type.GetType("System.String")).Caption = "CA Item Code"
                .Columns.Add("CAItem", System.Type.GetType("System.String")).Caption = "CA Item Description"
                .Columns.Add("BizSourceCode", System.Type.GetType("System.String")).Caption = "Biz Source Code"
                .Columns.Add("BizSource", System.Type.GetType("System.String")).Caption = "Biz Source Description"
                .Columns.Add("LocationCode", System.Type.GetType("System.String")).Caption = "Location Code"
                .Columns.Add("Location", System.Type.GetType("System.String")).Caption = "Location Description"
                .Columns.Add("DepartmentCode", System.Type.GetType("System.String")).Caption = "Department Code"
                .Columns.Add("Department", System.Type.GetType("System.String")).Caption = "Department Description"
                ' The purchase date is kept as a String column, so it is copied as text and not as
                ' a typed date.
                .Columns.Add("DatePurchase", System.Type.GetType("System.String")).Caption = "Date of Purchase"
                .Columns.Add("CAClassCode", System.Type.GetType("System.String")).Caption = "CA Class Code"
                .Columns.Add("CAClass", System.Type.GetType("System.String")).Caption = "CA Class Description"
                ' The rate, ratio, financing, threshold and minimum value columns are Decimal, so
                ' assigning a source value that cannot convert throws during the row copy.
                .Columns.Add("DepreciationRate", System.Type.GetType("System.Decimal")).Caption = "Depreciation Rate (%)"
                .Columns.Add("Numerator", System.Type.GetType("System.Decimal")).Caption = "Depreciation Rate (1) -Numerator"
                .Columns.Add("Denominator", System.Type.GetType("System.Decimal")).Caption = "Depreciation Rate (2) - Denominator"
                .Columns.Add("TypeofFinancing", System.Type.GetType("System.Decimal")).Caption = "Type of Financing"
                .Columns.Add("ThresholdAmount", System.Type.GetType("System.Decimal")).Caption = "Threshold Amount"
                .Columns.Add("UseThreshold", System.Type.GetType("System.String")).Caption = "Use Threshold for Depreciation"
                .Columns.Add("RestrictCarryForward", System.Type.GetType("System.String")).Caption = "Restrict Balance Carry Forward by Threshold"
                .Columns.Add("NetBookValueRestrictionType", System.Type.GetType("System.String")).Caption = "Minimum Net Book Value Restriction"
                .Columns.Add("NetBookValueRestrictionAmt", System.Type.GetType("System.Decimal")).Caption = "Minimum Net Book Value"
            End With

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs Movement_AR_ARCAItemExportRetrieve for the current company and appends each row of the
    ''' first result table to dtExportMain, field by field. No tables or no rows leaves the table
    ''' empty and still returns True. A missing source column or a failed conversion is caught,
    ''' reported, and returns False.
    ''' </summary>
    Private Function gf_InitializeExportDataTable() As Boolean

        Try
            gf_InitializeExportDataTable = True

            Dim ds As New DataSet
            Dim oDRNew As DataRow

            Dim cmd1 As New SqlParameter("@CompanyID", SqlDbType.Int)
            Dim sStoredProcedure As String = "Movement_AR_ARCAItemExportRetrieve"

            cmd1.Value = gCompanyID

            ds = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.StoredProcedure, sStoredProcedure, cmd1)
            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            Dim i As Integer

                            For i = 0 To .Rows.Count - 1

                                ' NewRow takes its columns from the schema built by
                                ' gf_ClearDatatable, so that method must run first or the named
                                ' assignments below fail.
                                oDRNew = dtExportMain.NewRow
                                oDRNew("AssetTypeCode") = .Rows(i)("AssetTypeCode")
                                oDRNew("AssetType") = .Rows(i)("AssetType")
                                oDRNew("MainCatCode") = .Rows(i)("MainCatCode")
                                oDRNew("MainCat") = .Rows(i)("MainCat")
                                oDRNew("SubCatCode") = .Rows(i)("SubCatCode")
                                oDRNew("SubCat") = .Rows(i)("SubCat")
                                oDRNew("AssetItemCode") = .Rows(i)("AssetItemCode")
                                oDRNew("AssetItem") = .Rows(i)("AssetItem")
                                oDRNew("CAItemCode") = .Rows(i)("CAItemCode")
                                oDRNew("CAItem") = .Rows(i)("CAItem")
                                oDRNew("BizSourceCode") = .Rows(i)("BizSourceCode")
                                oDRNew("BizSource") = .Rows(i)("BizSource")
                                oDRNew("LocationCode") = .Rows(i)("LocationCode")
                                oDRNew("Location") = .Rows(i)("Location")
                                oDRNew("DepartmentCode") = .Rows(i)("DepartmentCode")
                                oDRNew("Department") = .Rows(i)("Department")
                                oDRNew("DatePurchase") = .Rows(i)("DatePurchase")
                                oDRNew("CAClassCode") = .Rows(i)("CAClassCode")
                                oDRNew("CAClass") = .Rows(i)("CAClass")
                                ' Database nulls pass through as DBNull, because DataTable columns
                                ' allow nulls unless told otherwise.
                                oDRNew("DepreciationRate") = .Rows(i)("DepreciationRate")
                                oDRNew("Numerator") = .Rows(i)("Numerator")
                                oDRNew("Denominator") = .Rows(i)("Denominator")
                                oDRNew("TypeofFinancing") = .Rows(i)("TypeofFinancing")
                                oDRNew("ThresholdAmount") = .Rows(i)("ThresholdAmount")
                                oDRNew("UseThreshold") = .Rows(i)("UseThreshold")
                                oDRNew("RestrictCarryForward") = .Rows(i)("RestrictCarryForward")
                                oDRNew("NetBookValueRestrictionType") = .Rows(i)("NetBookValueRestrictionType")
                                oDRNew("NetBookValueRestrictionAmt") = .Rows(i)("NetBookValueRestrictionAmt")

                                dtExportMain.Rows.Add(oDRNew)

                            Next
                        End If
                    End With
                End If
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_InitializeExportDataTable = False
        End Try
    End Function

    ''' <summary>
    ''' Opens the report-generated .xls through Excel automation. It renames the report's sheet to
    ''' strARItemWsName, colours the tab and the header cells, turns on gridlines, freezes the
    ''' panes, saves, and releases Excel. It returns True only after a successful save.
    ''' </summary>
    Private Function gf_ChangeWorksheetName(ByRef strExportPath As String _
                                            , ByRef strFileName As String) As Boolean

        ' Excel is started before the Try so that the Catch can still release the instance.
        Dim xlApp As Excel.Application = New Excel.ApplicationClass
        Dim xlWorkBook As Excel.Workbook
        Dim objWorksheet As Excel.Worksheet
        Dim xlWorksheet As Excel.Worksheet

        Try

            xlWorkBook = xlApp.Workbooks.Open(strExportPath & "\" & strFileName + ".xls")

            ' The sheet is looked up by the report's name without ".rdlc", so renaming the report
            ' file would make this lookup throw.
            xlWorksheet = xlWorkBook.Sheets.Item("Rpt_AR_ARCAItemExport")

            With xlWorksheet
                .Name = strARItemWsName
                .Tab.ColorIndex = 6
                ' Header cells A1 to J1 get palette index 40, and K1 to P1 get 43. Cells from Q1
                ' onward keep whatever formatting the report produced.
                .Range("A1").Interior.ColorIndex = 40
                .Range("B1").Interior.ColorIndex = 40
                .Range("C1").Interior.ColorIndex = 40
                .Range("D1").Interior.ColorIndex = 40
                .Range("E1").Interior.ColorIndex = 40
                .Range("F1").Interior.ColorIndex = 40
                .Range("G1").Interior.ColorIndex = 40
                .Range("H1").Interior.ColorIndex = 40
                .Range("I1").Interior.ColorIndex = 40
                .Range("J1").Interior.ColorIndex = 40
                .Range("K1").Interior.ColorIndex = 43
                .Range("L1").Interior.ColorIndex = 43
                .Range("M1").Interior.ColorIndex = 43
                .Range("N1").Interior.ColorIndex = 43
                .Range("O1").Interior.ColorIndex = 43
                .Range("P1").Interior.ColorIndex = 43
            End With

            ' DisplayGridlines is a property of the window, not the sheet, so each sheet is
            ' activated in turn for the setting to reach it.
            For Each objWorksheet In xlWorkBook.Worksheets
                With objWorksheet
                    .Activate()
                    xlApp.ActiveWindow.DisplayGridlines = True

                End With
            Next

            ' Freezing at G2 keeps row 1 and columns A to F in view while scrolling.
            gf_FreezePanel("G2", xlWorksheet, xlApp, xlWorkBook)

            ' Selecting the renamed sheet before saving makes it the active sheet when the file is
            ' next opened.
            xlWorksheet.Select()

            ' Alerts are turned off so that Save does not show a prompt that would block the
            ' hidden automation instance.
            xlApp.DisplayAlerts = False
            xlWorkBook.Save()
            gf_ChangeWorksheetName = True

            clsExtended.gf_KillExcelProcess(xlApp, xlWorkBook)

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_ChangeWorksheetName = False
            xlApp.DisplayAlerts = False
            ' If Open itself threw, xlWorkBook is still Nothing here and is passed to the release
            ' helper as such.
            clsExtended.gf_KillExcelProcess(xlApp, xlWorkBook)
        End Try

    End Function

    ''' <summary>
    ''' FreezePanes applies to the active window at the current selection. The workbook and sheet
    ''' are therefore activated and the cell selected before it is set. Errors are swallowed, so a
    ''' failed freeze does not stop the save in gf_ChangeWorksheetName.
    ''' </summary>
    Function gf_FreezePanel(ByRef FreezeCell As String _
                            , ByRef xlWorkSheet As Excel.Worksheet _
                            , ByRef xlApp As Excel.Application _
                            , ByRef xlWorkBook As Excel.Workbook) As Boolean
        Try
            xlWorkBook.Activate()
            xlWorkSheet.Activate()
            xlWorkSheet.Range(FreezeCell).Select()
            xlApp.ActiveWindow.FreezePanes = True

        Catch ex As Exception

        End Try

    End Function

#End Region


End Class
