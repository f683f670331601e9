' Validates each row of an imported spreadsheet of asset classification data and stages new master
' records from it. gf_ValidatedImportARCAExcel first reads a default business source, location and
' department from the company's first AR profile. It then walks the first sheet row by row,
' resolving a chain that runs CA item, asset item, sub category, main category and asset type,
' checking that each resolved pair belongs together, and then resolving business source, location,
' department and CA class. A failing row writes exactly one entry to tblErrorLog and makes the
' function return False, but the loop carries on so every bad row is reported. A passing row adds
' the codes not yet on file as new rows in the caller's lookup tables, and later rows in the same
' loop see those rows.
Imports System.Data.SqlClient

Imports FMerge.Data
Imports FMerge.Utility
Imports FMerge.Data.SqlHelper

Imports FMerge.ApplException

Partial Public Class clsTARAutomationARItem
    Inherits clsData


    ''' <summary>
    ''' Returns True only when every spreadsheet row passes and no exception occurs. Reads only the
    ''' first table of lExcelDataset, and that table must carry every column named below or the
    ''' lookup raises an exception that ends the run. The four category tables and dtblCAItem must
    ''' already have Code and Description columns, which both the mismatch filters and the staging
    ''' steps use, plus the extra columns each staging step writes. Rows staged here remain in the
    ''' caller's tables even when the function returns False, so the caller decides whether to use
    ''' or discard them.
    ''' </summary>
    Private Function gf_ValidatedImportARCAExcel(ByRef lExcelDataset As DataSet _
                                            , ByRef tblErrorLog As DataTable _
                                            , ByRef dtblARItem As DataTable _
                                            , ByRef dtblCAItem As DataTable _
                                            , ByRef dtblARSubCat As DataTable _
                                            , ByRef dtblARMainCat As DataTable _
                                            , ByRef dtblARType As DataTable _
                                            , ByRef sOriWorksheetName As String _
                                            ) As Boolean

        Dim lDset As DataSet
        Dim paramInfo As SqlParameter
        Dim paramArr() As SqlParameter
        ' Defaults from the first AR profile row. They stay empty when the procedure returns no
        ' table or no rows, and they are given to any spreadsheet row whose code and name cells
        ' for that dimension are both blank.
        Dim lsBizSourceCode As String
        Dim lsLocationCode As String
        Dim lsDepartmentCode As String
        Dim lsStoredProcedure As String
        ' Per-row pass flag, set to True at the start of each row. Every check after the first
        ' runs only while it is True, and each failure that logs an error also sets it False. As a
        ' result a row logs at most one error, later lookups for that row are skipped, and a
        ' failing row stages nothing.
        Dim lblnNext As Boolean
        Dim lintCounter As Integer
        ' Parts of a fractional depreciation rate. They are written to the staged asset item only
        ' when the percentage column reads as zero.
        Dim Numerator As Double
        Dim Denominator As Double
        ' Purchase date as formatted text, filled only for rows whose financing type is "1" and
        ' copied into the staged CA item.
        Dim dateOfPurchase As String
        Dim dateOfPurchaseVal As Date


        ' Code returned by the database lookup for the CA item. Empty means no record matched the
        ' spreadsheet's code and description, which both starts the follow-up checks and decides
        ' whether a new CA row is staged.
        Dim fin_CAItemCode As String

        ' Resolved codes for the rest of the chain and for the three dimensions. Each is reset per
        ' row and filled by its lookup. An empty value later means a new row for that level is
        ' staged, and the empty value is written into the child row's Fin_ column.
        Dim fin_AssetItemCode As String
        Dim fin_AR_SubCat_Code As String
        Dim fin_AR_MainCat_Code As String
        Dim fin_AR_AssetTypeCode As String
        Dim fin_AR_BizSource_Code As String
        Dim fin_AR_Location_Code As String
        Dim fin_AR_Department_Code As String
        Dim fin_Class_Code As String
        Dim fin_DepreciationRate As Double
        Dim fin_ThresholdAmount As Double
        Dim fin_UseThreshold As String
        Dim fin_RestrictionCarryForward As String
        Dim fin_NetBookValueRestrictionType As String
        Dim fin_NetBookValueRestrictionAmt As Double

        ' lrowSelected holds exact code and description matches, used before staging so a repeated
        ' spreadsheet row is not added twice. lrowsFound holds the half-matches found by the
        ' mismatch filters.
        Dim lrowSelected() As DataRow
        Dim lrowsFound() As DataRow
        Dim lsDescription As String
        Dim lowSelectedNew As DataRow

        ' Copies of the spreadsheet's code and description with each single quote doubled, so they
        ' can sit inside the quoted literals of a DataTable.Select filter. The unescaped text, not
        ' these copies, is what gets stored in staged rows.
        Dim lsOriCACode As String
        Dim lsOriCADesc As String

        Dim lsOriAssetItemCode As String
        Dim lsOriAssetItemDesc As String

        Dim lsOriSubCatCode As String
        Dim lsOriSubCatDesc As String

        Dim lsOriMainCatCode As String
        Dim lsOriMainCatDesc As String

        Dim lsOriTypeCode As String
        Dim lsOriTypeDesc As String

        ' Any exception, from a missing column, a failed conversion or a called routine, leaves
        ' the whole row loop and goes to the Catch at the end, so rows after the one that failed
        ' are neither checked nor staged.
        Try
            ' Starts at True and is only ever set to False. A single failing row is enough to make
            ' the whole import report failure.
            gf_ValidatedImportARCAExcel = True

            lsBizSourceCode = ""
            lsLocationCode = ""
            lsDepartmentCode = ""

            ' The profile procedure takes only the company id, read from gCompanyID. That value
            ' has to be set before this method runs.
            paramInfo = New SqlParameter("@CompanyID", SqlDbType.Int)
            lsStoredProcedure = "Finproc_M_AR_ProfileSelect"

            paramInfo.Value = gCompanyID
            paramArr = New SqlParameter() {paramInfo}

            ' The result is read defensively. A missing table or an empty table simply leaves the
            ' three defaults empty and does not stop validation.
            lDset = gf_ExecuteStoredProcedureDataSet(CommandType.StoredProcedure, lsStoredProcedure, paramArr)

            With lDset
                'lookup the first AR Profile and use it as the default value for BU and Location and Dept
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            With .Rows(0)
                                ' Only the first profile row is used, whatever its order in the
                                ' result. The column values pass through IsDBNumberNull before
                                ' they are stored as strings.
                                lsBizSourceCode = IsDBNumberNull(.Item("Fin_AR_BizSource_Code"))
                                lsLocationCode = IsDBNumberNull(.Item("Fin_AR_Location_Code"))
                                lsDepartmentCode = IsDBNumberNull(.Item("Fin_AR_Department_Code"))
                            End With
                        End If
                    End With
                End If
            End With


            ' Only table 0 of the imported dataset is read. With no table or no rows the loop
            ' never runs, and the function returns True with nothing logged or staged.
            With lExcelDataset
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' lintCounter is zero-based. Each error entry gets lintCounter + 1, so
                            ' the first data row is reported as row 1.
                            For lintCounter = 0 To .Rows.Count - 1

                                ' Reset here so a failure on an earlier row does not skip the
                                ' checks for this one.
                                lblnNext = True

                                lsDescription = ""

                                ' The trimmed TypeofFinancing text chooses the path. Only "1" runs
                                ' the CA item checks, the CA pairing check, the purchase date and
                                ' the CA class, and only "1" stages a CA row. Any other value,
                                ' including blank, goes straight to the asset item checks.
                                lsDescription = Trim(.Rows(lintCounter).Item("TypeofFinancing"))

                                'init the var to be clear
                                fin_CAItemCode = ""
                                ' These codes are cleared for every row. A lookup skipped after a
                                ' failure would otherwise leave the previous row's code in place,
                                ' and that stale code would steer this row's checks and staging.
                                fin_AssetItemCode = ""
                                fin_AR_SubCat_Code = ""
                                fin_AR_MainCat_Code = ""
                                fin_AR_AssetTypeCode = ""
                                fin_AR_BizSource_Code = ""
                                fin_AR_Location_Code = ""
                                fin_AR_Department_Code = ""
                                dateOfPurchase = ""
                                fin_Class_Code = ""
                                fin_DepreciationRate = 0
                                Numerator = 0
                                Denominator = 0
                                fin_ThresholdAmount = 0
                                fin_UseThreshold = ""
                                fin_RestrictionCarryForward = ""
                                fin_NetBookValueRestrictionType = ""
                                fin_NetBookValueRestrictionAmt = 0


                                '------------------------------------------------------------------------------------
                                'check existence of CA ITEM - CODE and DESC
                                '------------------------------------------------------------------------------------
                                If lsDescription = "1" Then

                                    ' Lookup by code and description together. Its return value is
                                    ' ignored, and success is read only from whether
                                    ' fin_CAItemCode comes back non-empty. The follow-up checks
                                    ' below run only when it stays empty, in this order: code-only
                                    ' conflict, description-only conflict, then the two in-memory
                                    ' mismatch filters.
                                    gf_ValidatedCAItem(Trim(.Rows(lintCounter).Item("CAItemCode")) _
                                                  , Trim(.Rows(lintCounter).Item("CAItem")) _
                                                  , fin_CAItemCode _
                                                  )

                                    'CA Item incorrect code/description
                                    If fin_CAItemCode = "" Then

                                        'check the existence of CA ITEM - CODE ONLY
                                        If gf_ValidatedCAItemDuplicated(Trim(.Rows(lintCounter).Item("CAItemCode")), _
                                                                       Trim(.Rows(lintCounter).Item("CAItem"))) Then
                                            ' The letter and number pair sent here differs from
                                            ' the pair used by the description-side check, so the
                                            ' log can tell the two failures apart. The text
                                            ' argument names the level that failed.
                                            ps_ImportExcelValidation(tblErrorLog, _
                                                                     "I", _
                                                                     lintCounter + 1, _
                                                                     7, _
                                                                     "CA Item", _
                                                                     "", _
                                                                     "")

                                            ' The failure is recorded but the loop continues, so
                                            ' the caller receives a complete error log for the
                                            ' sheet rather than only the first error.
                                            gf_ValidatedImportARCAExcel = False
                                            lblnNext = False
                                        End If

                                    End If


                                    'check the existence of CA ITEM - DESC ONLY (if exist, perform another validation below)
                                    'For example, If imported CA DESC exists but CAITEMCODE not, we arrange the error message to be clear and appropriate

                                    If lblnNext Then
                                        ' Reached only when the combined lookup found nothing and
                                        ' the code-only check passed, so at most one of the two
                                        ' database conflict messages is logged for a row.
                                        If fin_CAItemCode = "" Then
                                            If gf_ValidatedCAItemDescDuplicated(Trim(.Rows(lintCounter).Item("CAItemCode")), _
                                                                           Trim(.Rows(lintCounter).Item("CAItem"))) Then


                                                ps_ImportExcelValidation(tblErrorLog, _
                                                                         "J", _
                                                                         lintCounter + 1, _
                                                                         13, _
                                                                         "CA Item", _
                                                                         "", _
                                                                         "")

                                                gf_ValidatedImportARCAExcel = False
                                                lblnNext = False

                                            End If
                                        End If
                                    End If


                                    '------------------------------------------------------------------------------------------------------------------
                                    ' check existance between Excel and DB user select upload file CA Item's Code - Desc Mistach
                                    ' want to find out the stuff when the user uploaded file, the CA Item exists in DB and is not assigned to any AR category
                                    ' so our concern is the User select upload file CA Item - CODE - DESC Mistach
                                    '-------------------------------------------------------------------------------------------------------------------


                                    'Chk the CA Item existence by code in Excel
                                    If lblnNext Then


                                        ' The in-memory mismatch checks compare against
                                        ' dtblCAItem, which also holds CA rows staged by earlier
                                        ' spreadsheet rows in this same loop. They therefore catch
                                        ' conflicts within the sheet itself as well as against the
                                        ' table the caller passed in.
                                        If fin_CAItemCode = "" Then


                                            If dtblCAItem.Rows.Count > 0 Then


                                                ' Doubling quotes keeps the filter literal intact. A
                                                ' spreadsheet value written as O'Brien becomes
                                                ' O''Brien inside the filter expression and matches
                                                ' the stored text O'Brien.
                                                lsOriCACode = Trim(.Rows(lintCounter).Item("CAItemCode"))
                                                lsOriCACode = lsOriCACode.Replace("'", "''")

                                                lsOriCADesc = Trim(.Rows(lintCounter).Item("CAItem"))
                                                lsOriCADesc = lsOriCADesc.Replace("'", "''")

                                                ' Flags a code already present under a different
                                                ' description. For example, if the table holds code
                                                ' C1 with description Motor and this row gives C1
                                                ' with Motor car, one row is found and the row is
                                                ' logged. String comparison follows the table's
                                                ' CaseSensitive setting.
                                                lrowsFound = dtblCAItem.Select("Code = '" + lsOriCACode + "' AND Description <> '" + lsOriCADesc + "'")


                                                If lrowsFound.Length > 0 Then

                                                    ps_ImportExcelValidation(tblErrorLog, _
                                                                             "I", _
                                                                             lintCounter + 1, _
                                                                             11, _
                                                                             "CA Item", _
                                                                             "", _
                                                                             "")

                                                    gf_ValidatedImportARCAExcel = False
                                                    lblnNext = False

                                                End If     'lrowsFound.Length > 0

                                            End If   'dtblCAItem.Rows.Count > 0

                                        End If   'fin_CAItemCode = ""

                                    End If  'lblnNext

                                    'Chk the CA Item existence by desc in Excel
                                    If lblnNext Then


                                        If fin_CAItemCode = "" Then


                                            If dtblCAItem.Rows.Count > 0 Then


                                                lsOriCACode = Trim(.Rows(lintCounter).Item("CAItemCode"))
                                                lsOriCACode = lsOriCACode.Replace("'", "''")

                                                lsOriCADesc = Trim(.Rows(lintCounter).Item("CAItem"))
                                                lsOriCADesc = lsOriCADesc.Replace("'", "''")

                                                ' Mirror of the check above: flags a description
                                                ' already used under another code. For example, if
                                                ' the table holds C1 with Motor and this row gives
                                                ' C2 with Motor, one row is found.
                                                lrowsFound = dtblCAItem.Select("Code <> '" + lsOriCACode + "' AND Description = '" + lsOriCADesc + "'")


                                                If lrowsFound.Length > 0 Then

                                                    ps_ImportExcelValidation(tblErrorLog, _
                                                                             "J", _
                                                                             lintCounter + 1, _
                                                                             14, _
                                                                             "CA Item", _
                                                                             "", _
                                                                             "")


                                                    gf_ValidatedImportARCAExcel = False
                                                    lblnNext = False

                                                End If     'lrowsFound.Length > 0

                                            End If   'dtblCAItem.Rows.Count > 0

                                        End If   'fin_CAItemCode = ""

                                    End If  'lblnNext


                                End If       'lsDescription = "1"


                                '------------------------------------------------------------------------------------
                                'check existence of ASSET ITEM - CODE and DESC
                                '------------------------------------------------------------------------------------
                                If lblnNext Then

                                    ' The asset item lookup runs for every row that is still
                                    ' passing, whatever the financing type. As with the CA lookup,
                                    ' the result is read only from fin_AssetItemCode.
                                    gf_ValidatedAssetItem(Trim(.Rows(lintCounter).Item("AssetItemCode")) _
                                                          , Trim(.Rows(lintCounter).Item("AssetItem")) _
                                                          , fin_AssetItemCode _
                                                          )

                                End If


                                If lblnNext Then

                                    ' Only an unmatched asset item is probed further. A row whose
                                    ' code and description both match an existing record skips all
                                    ' four asset item follow-up checks.
                                    If fin_AssetItemCode = "" Then


                                        'check the existence of ASSET ITEM - CODE ONLY
                                        If gf_ValidatedAssetItemDuplicated(Trim(.Rows(lintCounter).Item("AssetItemCode")), _
                                                                       Trim(.Rows(lintCounter).Item("AssetItem"))) Then
                                            ps_ImportExcelValidation(tblErrorLog, _
                                                                     "G", _
                                                                     lintCounter + 1, _
                                                                     7, _
                                                                     "Asset Item", _
                                                                     "", _
                                                                     "")

                                            gf_ValidatedImportARCAExcel = False
                                            lblnNext = False
                                        End If


                                    End If


                                End If


                                'check the existence of ASSET ITEM - DESC ONLY (if exist, perform another validation below)
                                'For example, If imported ASSET DESC exists but ASSETITEMCODE not, we arrange the error message to be clear and appropriate

                                If lblnNext Then
                                    If fin_AssetItemCode = "" Then
                                        ' Runs only when the code-only check did not fire. A row
                                        ' can fail here when its description is already on file
                                        ' but its code is not.
                                        If gf_ValidatedAssetItemDescDuplicated(Trim(.Rows(lintCounter).Item("AssetItemCode")), _
                                                                      Trim(.Rows(lintCounter).Item("AssetItem"))) Then
                                            ps_ImportExcelValidation(tblErrorLog, _
                                                                     "H", _
                                                                     lintCounter + 1, _
                                                                     13, _
                                                                     "Asset Item", _
                                                                     "", _
                                                                     "")

                                            gf_ValidatedImportARCAExcel = False
                                            lblnNext = False

                                        End If
                                    End If
                                End If


                                '------------------------------------------------------------------------------------------------------------------
                                ' check existance between Excel and DB user select upload file Asset Item's Code - Desc Mistach
                                ' want to find out the stuff when the user uploaded file, the Asset Item exists in DB and is not assigned to any AR category
                                ' so our concern is the User select upload file Asset Item - CODE - DESC Mistach
                                '-------------------------------------------------------------------------------------------------------------------

                                If lblnNext Then

                                    ' Skipped when dtblARItem is empty, in which case an unmatched
                                    ' asset item goes straight to the pairing and staging steps.
                                    If fin_AssetItemCode = "" Then

                                        If dtblARItem.Rows.Count > 0 Then

                                            lsOriAssetItemCode = Trim(.Rows(lintCounter).Item("AssetItemCode"))
                                            lsOriAssetItemCode = lsOriAssetItemCode.Replace("'", "''")

                                            lsOriAssetItemDesc = Trim(.Rows(lintCounter).Item("AssetItem"))
                                            lsOriAssetItemDesc = lsOriAssetItemDesc.Replace("'", "''")


                                            ' Same pattern as the CA filter. Because staged asset
                                            ' items land in dtblARItem, a second sheet row that
                                            ' reuses a newly staged code with different text is
                                            ' caught here.
                                            lrowsFound = dtblARItem.Select("Code = '" + lsOriAssetItemCode + "' AND Description <> '" + lsOriAssetItemDesc + "'")

                                            If lrowsFound.Length > 0 Then

                                                ps_ImportExcelValidation(tblErrorLog, _
                                                                         "G", _
                                                                         lintCounter + 1, _
                                                                         11, _
                                                                         "Asset Item", _
                                                                         "", _
                                                                         "")

                                                gf_ValidatedImportARCAExcel = False
                                                lblnNext = False

                                            End If     'lrowsFound.Length > 0

                                        End If   'dtblARItem.Rows.Count > 0

                                    End If   'fin_AssetItemCode = ""


                                End If  'lblnNext

                                If lblnNext Then

                                    If fin_AssetItemCode = "" Then

                                        If dtblARItem.Rows.Count > 0 Then

                                            lsOriAssetItemCode = Trim(.Rows(lintCounter).Item("AssetItemCode"))
                                            lsOriAssetItemCode = lsOriAssetItemCode.Replace("'", "''")

                                            lsOriAssetItemDesc = Trim(.Rows(lintCounter).Item("AssetItem"))
                                            lsOriAssetItemDesc = lsOriAssetItemDesc.Replace("'", "''")


                                            ' A description already on record under another code
                                            ' fails the row, so two codes in the sheet cannot
                                            ' share one asset item description.
                                            lrowsFound = dtblARItem.Select("Code <> '" + lsOriAssetItemCode + "' AND Description = '" + lsOriAssetItemDesc + "'")

                                            If lrowsFound.Length > 0 Then

                                                ps_ImportExcelValidation(tblErrorLog, _
                                                                         "H", _
                                                                         lintCounter + 1, _
                                                                         14, _
                                                                         "Asset Item", _
                                                                         "", _
                                                                         "")

                                                gf_ValidatedImportARCAExcel = False
                                                lblnNext = False


                                            End If     'lrowsFound.Length > 0

                                        End If   'dtblARItem.Rows.Count > 0

                                    End If   'fin_AssetItemCode = ""


                                End If  'lblnNext


                                'IF CA ITEM EXIST NEED BELOW PROCESSING
                                If lsDescription = "1" Then

                                    'If only either 1, error
                                    If lblnNext Then

                                        ' A CA item found on file paired with an asset item that
                                        ' was not found is rejected. When both are new, or only
                                        ' the CA item is new, neither pairing check fires and both
                                        ' can be staged.
                                        If fin_CAItemCode <> "" And fin_AssetItemCode = "" Then

                                            ps_ImportExcelValidation(tblErrorLog, _
                                                                     "G", _
                                                                     lintCounter + 1, _
                                                                     16, _
                                                                     "CAItemNoMatchAssetItem", _
                                                                     "", _
                                                                     "")


                                            gf_ValidatedImportARCAExcel = False
                                            lblnNext = False

                                        End If

                                    End If 'lblnNext


                                    'If both CAItem and Asset item, then check they are match or not
                                    If lblnNext Then

                                        If fin_CAItemCode <> "" And fin_AssetItemCode <> "" Then

                                            ' Both levels exist, so their link is checked by
                                            ' gf_ValidatedCAItemAssetItemData. A False result
                                            ' fails the row with the same label as the one-sided
                                            ' case above.
                                            If gf_ValidatedCAItemAssetItemData(fin_CAItemCode _
                                                                             , fin_AssetItemCode) = False Then

                                                ps_ImportExcelValidation(tblErrorLog, _
                                                                         "I", _
                                                                         lintCounter + 1, _
                                                                         16, _
                                                                         "CAItemNoMatchAssetItem", _
                                                                         "", _
                                                                         "")


                                                gf_ValidatedImportARCAExcel = False
                                                lblnNext = False

                                            End If

                                        End If

                                    End If 'lblnNext

                                End If


                                If lblnNext Then

                                    ' Resolves the sub category in the same way as the asset item,
                                    ' only while the row is still passing. An empty
                                    ' fin_AR_SubCat_Code afterwards means not found.
                                    gf_ValidatedARSub(Trim(.Rows(lintCounter).Item("SubCatCode")) _
                                                 , Trim(.Rows(lintCounter).Item("SubCat")) _
                                                 , fin_AR_SubCat_Code _
                                                 )

                                End If

                                If lblnNext Then

                                    'check the existence of SUB CAT - CODE ONLY
                                    If fin_AR_SubCat_Code = "" Then
                                        ' Checks whether the sheet's sub category code conflicts
                                        ' with stored data when the combined lookup found nothing.
                                        If gf_ValidatedARSubDuplicated(Trim(.Rows(lintCounter).Item("SubCatCode")), _
                                                                       Trim(.Rows(lintCounter).Item("SubCat"))) Then
                                            ps_ImportExcelValidation(tblErrorLog, _
                                                                     "E", _
                                                                     lintCounter + 1, _
                                                                     7, _
                                                                     "Sub Category", _
                                                                     "", _
                                                                     "")

                                            gf_ValidatedImportARCAExcel = False
                                            lblnNext = False
                                        End If
                                    End If
                                End If


                                'check the existence of SUB CAT - DESC ONLY (if exist, perform another validation below)
                                'For example, If imported SUB DESC exists but SUBCATCODE not, we arrange the error message to be clear and appropriate

                                If lblnNext Then
                                    If fin_AR_SubCat_Code = "" Then
                                        ' The description-side counterpart, reached only when the
                                        ' code-only check passed.
                                        If gf_ValidatedARSubDescDuplicated(Trim(.Rows(lintCounter).Item("SubCatCode")), _
                                                                      Trim(.Rows(lintCounter).Item("SubCat"))) Then
                                            ps_ImportExcelValidation(tblErrorLog, _
                                                                     "F", _
                                                                     lintCounter + 1, _
                                                                     13, _
                                                                     "Sub Category", _
                                                                     "", _
                                                                     "")

                                            gf_ValidatedImportARCAExcel = False
                                            lblnNext = False

                                        End If
                                    End If
                                End If

                                '------------------------------------------------------------------------------------------------------------------
                                ' check existance between Excel and DB user select upload file SubCat's Code - Desc Mistach
                                ' want to find out the stuff when the user uploaded file, the SubCat exists in DB and is not assigned to any AR category
                                ' so our concern is the User select upload file SubCat - CODE - DESC Mistach
                                '-------------------------------------------------------------------------------------------------------------------
                                If lblnNext Then

                                    ' In-memory mismatch checks for the sub category. Because
                                    ' dtblARSubCat also receives sub categories staged earlier in
                                    ' this loop, they cover conflicts between sheet rows too.
                                    If fin_AR_SubCat_Code = "" Then

                                        If dtblARSubCat.Rows.Count > 0 Then


                                            lsOriSubCatCode = Trim(.Rows(lintCounter).Item("SubCatCode"))
                                            lsOriSubCatCode = lsOriSubCatCode.Replace("'", "''")

                                            lsOriSubCatDesc = Trim(.Rows(lintCounter).Item("SubCat"))
                                            lsOriSubCatDesc = lsOriSubCatDesc.Replace("'", "''")


                                            ' Example: the table holds S1 with Vehicles and this
                                            ' row gives S1 with Vehicle. One row is found, so the
                                            ' row is logged and nothing is staged for it.
                                            lrowsFound = dtblARSubCat.Select("Code = '" + lsOriSubCatCode + "' AND Description <> '" + lsOriSubCatDesc + "'")

                                            If lrowsFound.Length > 0 Then

                                                ps_ImportExcelValidation(tblErrorLog, _
                                                                         "E", _
                                                                         lintCounter + 1, _
                                                                         11, _
                                                                         "Sub Category", _
                                                                         "", _
                                                                         "")

                                                gf_ValidatedImportARCAExcel = False
                                                lblnNext = False

                                            End If     'lrowsFound.Length > 0

                                        End If   'dtblARSubCat.Rows.Count > 0

                                    End If   'fin_AR_SubCat_Code = ""


                                End If  'lblnNext

                                If lblnNext Then

                                    If fin_AR_SubCat_Code = "" Then

                                        If dtblARSubCat.Rows.Count > 0 Then

                                            lsOriSubCatCode = Trim(.Rows(lintCounter).Item("SubCatCode"))
                                            lsOriSubCatCode = lsOriSubCatCode.Replace("'", "''")

                                            lsOriSubCatDesc = Trim(.Rows(lintCounter).Item("SubCat"))
                                            lsOriSubCatDesc = lsOriSubCatDesc.Replace("'", "''")


                                            ' Example: the table holds S1 with Vehicles and this
                                            ' row gives S2 with Vehicles. One row is found, so the
                                            ' row is logged.
                                            lrowsFound = dtblARSubCat.Select("Code <> '" + lsOriSubCatCode + "' AND Description = '" + lsOriSubCatDesc + "'")

                                            If lrowsFound.Length > 0 Then

                                                ps_ImportExcelValidation(tblErrorLog, _
                                                                         "F", _
                                                                         lintCounter + 1, _
                                                                         14, _
                                                                         "Sub Category", _
                                                                         "", _
                                                                         "")

                                                gf_ValidatedImportARCAExcel = False
                                                lblnNext = False


                                            End If     'lrowsFound.Length > 0

                                        End If   'dtblARSubCat.Rows.Count > 0

                                    End If   'fin_AR_SubCat_Code = ""


                                End If  'lblnNext


                                If lblnNext Then

                                    ' An asset item that exists on file must name a sub category
                                    ' that exists on file. A brand new asset item may point at a
                                    ' new sub category, which is staged further down.
                                    If fin_AssetItemCode <> "" And fin_AR_SubCat_Code = "" Then

                                        ps_ImportExcelValidation(tblErrorLog, _
                                                                 "E", _
                                                                 lintCounter + 1, _
                                                                 16, _
                                                                 "AssetItemNoMatchSubCat", _
                                                                 "", _
                                                                 "")

                                        gf_ValidatedImportARCAExcel = False
                                        lblnNext = False

                                    End If

                                End If 'lblnNext


                                If lblnNext Then

                                    If fin_AssetItemCode <> "" And fin_AR_SubCat_Code <> "" Then

                                        ' When both levels exist, gf_ValidatedAssetItemARSubData
                                        ' decides whether the asset item belongs to that sub
                                        ' category. A False result fails the row.
                                        If gf_ValidatedAssetItemARSubData(fin_AssetItemCode _
                                                                         , fin_AR_SubCat_Code) = False Then

                                            ps_ImportExcelValidation(tblErrorLog, _
                                                                     "E", _
                                                                     lintCounter + 1, _
                                                                     16, _
                                                                     "AssetItemNoMatchSubCat", _
                                                                     "", _
                                                                     "")

                                            gf_ValidatedImportARCAExcel = False
                                            lblnNext = False

                                        End If

                                    End If

                                End If 'lblnNext

                                If lblnNext Then

                                    ' Main category lookup, same contract as the levels above. The
                                    ' result is read from fin_AR_MainCat_Code.
                                    gf_ValidatedARMainCat(Trim(.Rows(lintCounter).Item("MainCatCode")) _
                                                 , Trim(.Rows(lintCounter).Item("MainCat")) _
                                                 , fin_AR_MainCat_Code _
                                                 )

                                End If


                                If lblnNext Then

                                    'check the existence of MAIN CAT - CODE ONLY
                                    If fin_AR_MainCat_Code = "" Then
                                        ' Code-only conflict for the main category, checked only
                                        ' after the combined lookup failed.
                                        If gf_ValidatedARMainDuplicated(Trim(.Rows(lintCounter).Item("MainCatCode")), _
                                                                       Trim(.Rows(lintCounter).Item("MainCat"))) Then
                                            ps_ImportExcelValidation(tblErrorLog, _
                                                                     "C", _
                                                                     lintCounter + 1, _
                                                                     7, _
                                                                     "Main Category", _
                                                                     "", _
                                                                     "")

                                            gf_ValidatedImportARCAExcel = False
                                            lblnNext = False
                                        End If
                                    End If
                                End If

                                'check the existence of MAIN CAT - DESC ONLY (if exist, perform another validation below)
                                'For example, If imported MAIN DESC exists but MAINCATCODE not, we arrange the error message to be clear and appropriate
                                If lblnNext Then
                                    If fin_AR_MainCat_Code = "" Then
                                        ' Description-only conflict for the main category, reached
                                        ' only when the code-only check passed.
                                        If gf_ValidatedARMainDescDuplicated(Trim(.Rows(lintCounter).Item("MainCatCode")), _
                                                                      Trim(.Rows(lintCounter).Item("MainCat"))) Then
                                            ps_ImportExcelValidation(tblErrorLog, _
                                                                     "D", _
                                                                     lintCounter + 1, _
                                                                     13, _
                                                                     "Main Category", _
                                                                     "", _
                                                                     "")

                                            gf_ValidatedImportARCAExcel = False
                                            lblnNext = False

                                        End If
                                    End If
                                End If

                                '------------------------------------------------------------------------------------------------------------------
                                ' check existance between Excel and DB user select upload file MainCat's Code - Desc Mistach
                                ' want to find out the stuff when the user uploaded file, the MainCat exists in DB and is not assigned to any AR category
                                ' so our concern is the User select upload file MainCat - CODE - DESC Mistach
                                '-------------------------------------------------------------------------------------------------------------------

                                If lblnNext Then

                                    If fin_AR_MainCat_Code = "" Then

                                        If dtblARMainCat.Rows.Count > 0 Then


                                            lsOriMainCatCode = Trim(.Rows(lintCounter).Item("MainCatCode"))
                                            lsOriMainCatCode = lsOriMainCatCode.Replace("'", "''")

                                            lsOriMainCatDesc = Trim(.Rows(lintCounter).Item("MainCat"))
                                            lsOriMainCatDesc = lsOriMainCatDesc.Replace("'", "''")


                                            ' Flags a main category code that is already present,
                                            ' from the caller's table or from an earlier sheet
                                            ' row, with different text.
                                            lrowsFound = dtblARMainCat.Select("Code = '" + lsOriMainCatCode + "' AND Description <> '" + lsOriMainCatDesc + "'")

                                            If lrowsFound.Length > 0 Then

                                                ps_ImportExcelValidation(tblErrorLog, _
                                                                         "C", _
                                                                         lintCounter + 1, _
                                                                         11, _
                                                                         "Main Category", _
                                                                         "", _
                                                                         "")

                                                gf_ValidatedImportARCAExcel = False
                                                lblnNext = False

                                            End If     'lrowsFound.Length > 0

                                        End If   'dtblARMainCat.Rows.Count > 0

                                    End If   'fin_AR_MainCat_Code = ""


                                End If  'lblnNext


                                If lblnNext Then

                                    If fin_AR_MainCat_Code = "" Then

                                        If dtblARMainCat.Rows.Count > 0 Then

                                            lsOriMainCatCode = Trim(.Rows(lintCounter).Item("MainCatCode"))
                                            lsOriMainCatCode = lsOriMainCatCode.Replace("'", "''")

                                            lsOriMainCatDesc = Trim(.Rows(lintCounter).Item("MainCat"))
                                            lsOriMainCatDesc = lsOriMainCatDesc.Replace("'", "''")


                                            ' Flags a main category description that is already
                                            ' present under a different code.
                                            lrowsFound = dtblARMainCat.Select("Code <> '" + lsOriMainCatCode + "' AND Description = '" + lsOriMainCatDesc + "'")

                                            If lrowsFound.Length > 0 Then

                                                ps_ImportExcelValidation(tblErrorLog, _
                                                                         "D", _
                                                                         lintCounter + 1, _
                                                                         14, _
                                                                         "Main Category", _
                                                                         "", _
                                                                         "")

                                                gf_ValidatedImportARCAExcel = False
                                                lblnNext = False


                                            End If     'lrowsFound.Length > 0

                                        End If   'dtblARMainCat.Rows.Count > 0

                                    End If   'fin_AR_MainCat_Code = ""

                                End If  'lblnNext


                                If lblnNext Then

                                    ' Same rule one level up: a known sub category must sit under
                                    ' a known main category.
                                    If fin_AR_SubCat_Code <> "" And fin_AR_MainCat_Code = "" Then

                                        ps_ImportExcelValidation(tblErrorLog, _
                                                                 "C", _
                                                                 lintCounter + 1, _
                                                                 16, _
                                                                 "SubCatNoMatchMainCat", _
                                                                 "", _
                                                                 "")

                                        gf_ValidatedImportARCAExcel = False
                                        lblnNext = False

                                    End If

                                End If 'lblnNext


                                If lblnNext Then

                                    If fin_AR_SubCat_Code <> "" And fin_AR_MainCat_Code <> "" Then

                                        ' Pairing check between a resolved sub category and a
                                        ' resolved main category. A False result fails the row.
                                        If gf_ValidatedARSubARMainData(fin_AR_SubCat_Code _
                                                                         , fin_AR_MainCat_Code) = False Then

                                            ps_ImportExcelValidation(tblErrorLog, _
                                                                     "C", _
                                                                     lintCounter + 1, _
                                                                     16, _
                                                                     "SubCatNoMatchMainCat", _
                                                                     "", _
                                                                     "")

                                            gf_ValidatedImportARCAExcel = False
                                            lblnNext = False

                                        End If

                                    End If

                                End If 'lblnNext


                                If lblnNext Then

                                    ' Asset type lookup, the top of the chain. There is no further
                                    ' parent check above it.
                                    gf_ValidatedARType(Trim(.Rows(lintCounter).Item("AssetTypeCode")) _
                                                 , Trim(.Rows(lintCounter).Item("AssetType")) _
                                                 , fin_AR_AssetTypeCode _
                                                 )

                                End If


                                If lblnNext Then

                                    'check the existence of Type - CODE ONLY
                                    If fin_AR_AssetTypeCode = "" Then
                                        ' Code-only conflict for the asset type, checked only
                                        ' after the combined lookup failed.
                                        If gf_ValidatedARTypeDuplicated(Trim(.Rows(lintCounter).Item("AssetTypeCode")), _
                                                                       Trim(.Rows(lintCounter).Item("AssetType"))) Then
                                            ps_ImportExcelValidation(tblErrorLog, _
                                                                     "A", _
                                                                     lintCounter + 1, _
                                                                     7, _
                                                                     "AR Asset Type", _
                                                                     "", _
                                                                     "")

                                            gf_ValidatedImportARCAExcel = False
                                            lblnNext = False
                                        End If
                                    End If
                                End If

                                'check the existence of Asset Type - DESC ONLY (if exist, perform another validation below)
                                'For example, If imported Asset Type DESC exists but Asset Type CODE not, we arrange the error message to be clear and appropriate

                                If lblnNext Then
                                    If fin_AR_AssetTypeCode = "" Then
                                        ' Description-only conflict for the asset type, reached
                                        ' only when the code-only check passed.
                                        If gf_ValidatedARTypeDescDuplicated(Trim(.Rows(lintCounter).Item("AssetTypeCode")), _
                                                                      Trim(.Rows(lintCounter).Item("AssetType"))) Then
                                            ps_ImportExcelValidation(tblErrorLog, _
                                                                     "B", _
                                                                     lintCounter + 1, _
                                                                     13, _
                                                                     "AR Asset Type", _
                                                                     "", _
                                                                     "")

                                            gf_ValidatedImportARCAExcel = False
                                            lblnNext = False
                                        End If
                                    End If
                                End If

                                '------------------------------------------------------------------------------------------------------------------
                                ' check existance between Excel and DB user select upload file Type's Code - Desc Mistach
                                ' want to find out the stuff when the user uploaded file, the Type exists in DB and is not assigned to any AR category
                                ' so our concern is the User select upload file Type - CODE - DESC Mistach
                                '-------------------------------------------------------------------------------------------------------------------

                                If lblnNext Then

                                    If fin_AR_AssetTypeCode = "" Then

                                        If dtblARType.Rows.Count > 0 Then

                                            lsOriTypeCode = Trim(.Rows(lintCounter).Item("AssetTypeCode"))
                                            lsOriTypeCode = lsOriTypeCode.Replace("'", "''")

                                            lsOriTypeDesc = Trim(.Rows(lintCounter).Item("AssetType"))
                                            lsOriTypeDesc = lsOriTypeDesc.Replace("'", "''")

                                            ' Flags an asset type code already present, in the
                                            ' table or from earlier sheet rows, with a different
                                            ' description.
                                            lrowsFound = dtblARType.Select("Code = '" + lsOriTypeCode + "' AND Description <> '" + lsOriTypeDesc + "'")

                                            If lrowsFound.Length > 0 Then

                                                ps_ImportExcelValidation(tblErrorLog, _
                                                                         "A", _
                                                                         lintCounter + 1, _
                                                                         11, _
                                                                         "AR Asset Type", _
                                                                         "", _
                                                                         "")

                                                gf_ValidatedImportARCAExcel = False
                                                lblnNext = False

                                            End If     'lrowsFound.Length > 0

                                        End If   'dtblARType.Rows.Count > 0

                                    End If   'fin_AR_AssetTypeCode = ""


                                End If  'lblnNext


                                If lblnNext Then

                                    If fin_AR_AssetTypeCode = "" Then

                                        If dtblARType.Rows.Count > 0 Then

                                            lsOriTypeCode = Trim(.Rows(lintCounter).Item("AssetTypeCode"))
                                            lsOriTypeCode = lsOriTypeCode.Replace("'", "''")

                                            lsOriTypeDesc = Trim(.Rows(lintCounter).Item("AssetType"))
                                            lsOriTypeDesc = lsOriTypeDesc.Replace("'", "''")


                                            ' Flags an asset type description already present
                                            ' under another code.
                                            lrowsFound = dtblARType.Select("Code <> '" + lsOriTypeCode + "' AND Description = '" + lsOriTypeDesc + "'")

                                            If lrowsFound.Length > 0 Then

                                                ps_ImportExcelValidation(tblErrorLog, _
                                                                         "B", _
                                                                         lintCounter + 1, _
                                                                         14, _
                                                                         "AR Asset Type", _
                                                                         "", _
                                                                         "")

                                                gf_ValidatedImportARCAExcel = False
                                                lblnNext = False


                                            End If     'lrowsFound.Length > 0

                                        End If   'dtblARType.Rows.Count > 0

                                    End If   'fin_AR_AssetTypeCode = ""


                                End If  'lblnNext

                                If lblnNext Then

                                    ' A known main category must sit under a known asset type. An
                                    ' unknown main category with an unknown type passes, and both
                                    ' are staged.
                                    If fin_AR_MainCat_Code <> "" And fin_AR_AssetTypeCode = "" Then

                                        ps_ImportExcelValidation(tblErrorLog, _
                                                                 "A", _
                                                                 lintCounter + 1, _
                                                                 16, _
                                                                 "MainCatNoMatchAssetType", _
                                                                 "", _
                                                                 "")

                                        gf_ValidatedImportARCAExcel = False
                                        lblnNext = False

                                    End If

                                End If 'lblnNext


                                If lblnNext Then

                                    If fin_AR_MainCat_Code <> "" And fin_AR_AssetTypeCode <> "" Then

                                        ' Pairing check between the resolved main category and
                                        ' asset type. Its label text differs from the one-sided
                                        ' case above, so the log can show which of the two
                                        ' occurred.
                                        If gf_ValidatedARMainARAssetTypeData(fin_AR_MainCat_Code _
                                                                         , fin_AR_AssetTypeCode) = False Then

                                            ps_ImportExcelValidation(tblErrorLog, _
                                                                     "A", _
                                                                     lintCounter + 1, _
                                                                     16, _
                                                                     "MainCatNoMatchCatType", _
                                                                     "", _
                                                                     "")
                                            gf_ValidatedImportARCAExcel = False
                                            lblnNext = False

                                        End If

                                    End If

                                End If 'lblnNext


                                If lblnNext Then

                                    ' Business source is optional. If either the code cell or the
                                    ' name cell is non-blank, the lookup runs, and here its
                                    ' Boolean result decides pass or fail rather than an empty
                                    ' output code. So a row giving only the name is still looked
                                    ' up, and a row whose value is not found fails.
                                    If IsDBStrNull(.Rows(lintCounter).Item("BizSourceCode")) <> "" Or _
                                       IsDBStrNull(.Rows(lintCounter).Item("BizSource")) <> "" Then
                                        If Not gf_ValidatedARBizSource(Trim(.Rows(lintCounter).Item("BizSourceCode")) _
                                                                  , Trim(.Rows(lintCounter).Item("BizSource")) _
                                                                  , fin_AR_BizSource_Code _
                                                                  ) Then

                                            ps_ImportExcelValidation(tblErrorLog, _
                                                                     "K", _
                                                                     lintCounter + 1, _
                                                                     27, _
                                                                     "Business Source", _
                                                                     "", _
                                                                     "")

                                            gf_ValidatedImportARCAExcel = False
                                            lblnNext = False
                                        End If
                                    Else
                                        ' Both cells blank, so the profile default is used. It is
                                        ' empty when the profile query returned no row.
                                        fin_AR_BizSource_Code = lsBizSourceCode
                                    End If

                                End If

                                If lblnNext Then

                                    ' Same optional rule for location. Any non-blank location cell
                                    ' forces a lookup that must succeed, and blank cells fall back
                                    ' to the profile default.
                                    If IsDBStrNull(.Rows(lintCounter).Item("LocationCode")) <> "" Or _
                                       IsDBStrNull(.Rows(lintCounter).Item("Location")) <> "" Then
                                        If Not gf_ValidatedARLocation(Trim(.Rows(lintCounter).Item("LocationCode")) _
                                                                  , Trim(.Rows(lintCounter).Item("Location")) _
                                                                  , fin_AR_Location_Code _
                                                                  ) Then

                                            ps_ImportExcelValidation(tblErrorLog, _
                                                                     "M", _
                                                                     lintCounter + 1, _
                                                                     27, _
                                                                     "Location", _
                                                                     "", _
                                                                     "")

                                            gf_ValidatedImportARCAExcel = False
                                            lblnNext = False
                                        End If
                                    Else
                                        ' Default location from the first AR profile row, possibly
                                        ' empty.
                                        fin_AR_Location_Code = lsLocationCode
                                    End If

                                End If

                                If lblnNext Then

                                    ' Same optional rule for department, with its own error letter
                                    ' and the same number as the other two dimensions.
                                    If IsDBStrNull(.Rows(lintCounter).Item("DepartmentCode")) <> "" Or _
                                       IsDBStrNull(.Rows(lintCounter).Item("Department")) <> "" Then
                                        If Not gf_ValidatedARDepartment(Trim(.Rows(lintCounter).Item("DepartmentCode")) _
                                                                   , Trim(.Rows(lintCounter).Item("Department")) _
                                                                   , fin_AR_Department_Code _
                                                                   ) Then

                                            ps_ImportExcelValidation(tblErrorLog, _
                                                                     "O", _
                                                                     lintCounter + 1, _
                                                                     27, _
                                                                     "Department", _
                                                                     "", _
                                                                     "")

                                            gf_ValidatedImportARCAExcel = False
                                            lblnNext = False
                                        End If
                                    Else
                                        ' Default department from the first AR profile row,
                                        ' possibly empty.
                                        fin_AR_Department_Code = lsDepartmentCode
                                    End If

                                End If



                                If lblnNext Then

                                    If lsDescription = "1" Then

                                        ' The DateTimePicker serves only as a converter. Assigning
                                        ' the cell text to Value relies on implicit string-to-date
                                        ' conversion under the current culture. Text that cannot
                                        ' be converted, or a date outside the picker's MinDate to
                                        ' MaxDate range, raises an exception that the Catch at the
                                        ' end handles.
                                        Dim D1 As DateTimePicker = New DateTimePicker

                                        D1.Value = IsDBStrNull(.Rows(lintCounter).Item("DatePurchase"))
                                        dateOfPurchaseVal = D1.Value
                                        ' Stored as text: two-digit day, abbreviated month name
                                        ' and four-digit year. Because no format provider is
                                        ' given, the month abbreviation follows the current
                                        ' culture.
                                        dateOfPurchase = dateOfPurchaseVal.ToString("dd MMM yyyy")
                                        ' The picker is created once per qualifying row and
                                        ' disposed right after use.
                                        D1.Dispose()

                                    End If

                                End If


                                If lblnNext Then

                                    If lsDescription = "1" Then

                                        ' Unlike the three dimensions, the CA class has no blank
                                        ' fallback. Every row of financing type "1" must resolve a
                                        ' class, or it fails with the same number used for the
                                        ' dimension failures.
                                        If Not gf_ValidatedARCAClass(Trim(.Rows(lintCounter).Item("CAClassCode")) _
                                                                   , Trim(.Rows(lintCounter).Item("CAClass")) _
                                                                   , fin_Class_Code _
                                                                   ) Then

                                            ps_ImportExcelValidation(tblErrorLog, _
                                                                     "R", _
                                                                     lintCounter + 1, _
                                                                     27, _
                                                                     "CA Class", _
                                                                     "", _
                                                                     "")

                                            gf_ValidatedImportARCAExcel = False
                                            lblnNext = False

                                        End If

                                    End If

                                End If


                                ' These values are read for every row, including rows that already
                                ' failed, but they are used only when a new asset item is staged
                                ' below. A cell that cannot be read as a number raises an
                                ' exception even for a failing row.
                                fin_DepreciationRate = IsDBNumberNull(.Rows(lintCounter).Item("DepreciationRate"))
                                Numerator = IsDBNumberNull(.Rows(lintCounter).Item("Numerator"))
                                Denominator = IsDBNumberNull(.Rows(lintCounter).Item("Denominator"))
                                fin_ThresholdAmount = IsDBNumberNull(.Rows(lintCounter).Item("ThresholdAmount"))

                                ' The three flags are copied as trimmed text without any
                                ' validation, then stored on the staged asset item.
                                fin_UseThreshold = Trim(IsDBStrNull(.Rows(lintCounter).Item("UseThreshold")))
                                fin_RestrictionCarryForward = Trim(IsDBStrNull(.Rows(lintCounter).Item("RestrictCarryForward")))

                                fin_NetBookValueRestrictionType = Trim(IsDBStrNull(.Rows(lintCounter).Item("NetBookValueRestrictionType")))
                                fin_NetBookValueRestrictionAmt = IsDBNumberNull(.Rows(lintCounter).Item("NetBookValueRestrictionAmt"))

                                If lblnNext Then


                                    ' Staging starts at the bottom of the chain. Each new row
                                    ' stores both the parent's resolved database code, which may
                                    ' be empty, and the parent code as typed in the sheet, so a
                                    ' parent that is also new can still be linked later.
                                    If lsDescription = "1" Then

                                        'insert CA Item information
                                        If fin_CAItemCode = "" Then


                                            'New Row to be add into the CA Item
                                            lowSelectedNew = dtblCAItem.NewRow()
                                            lowSelectedNew("Code") = Trim(.Rows(lintCounter).Item("CAItemCode"))
                                            lowSelectedNew("Description") = Trim(.Rows(lintCounter).Item("CAItem"))
                                            ' Holds the existing asset item's code when the asset
                                            ' item was found. It is empty when the asset item is
                                            ' also being staged, and then only the AssetItemCode
                                            ' column below identifies it.
                                            lowSelectedNew("Fin_AR_Item_Code") = fin_AssetItemCode

                                            lowSelectedNew("AssetItemCode") = Trim(.Rows(lintCounter).Item("AssetItemCode"))
                                            ' Text produced by the date step above, so this column
                                            ' receives a formatted string rather than a date
                                            ' value.
                                            lowSelectedNew("DateOfPurchase") = dateOfPurchase
                                            lowSelectedNew("Fin_Class_Code") = fin_Class_Code

                                            ' Added whenever the row passes and the combined
                                            ' lookup found no CA item on file.
                                            dtblCAItem.Rows.Add(lowSelectedNew)

                                        End If

                                    End If

                                End If


                                'insert Asset Item information
                                If lblnNext Then

                                    ' Staged only when the asset item was not found on file.
                                    If fin_AssetItemCode = "" Then

                                        'Asset Item Code to be search in the dtblARItem
                                        lsOriAssetItemCode = Trim(.Rows(lintCounter).Item("AssetItemCode"))
                                        lsOriAssetItemCode = lsOriAssetItemCode.Replace("'", "''")

                                        lsOriAssetItemDesc = Trim(.Rows(lintCounter).Item("AssetItem"))
                                        lsOriAssetItemDesc = lsOriAssetItemDesc.Replace("'", "''")


                                        ' Guards against staging the same asset item twice. For
                                        ' example, if two sheet rows carry the same new code and
                                        ' description, both pass the mismatch filters, the first
                                        ' adds the row, and the second finds it here and adds
                                        ' nothing. Settings on the second row are then dropped.
                                        lrowSelected = dtblARItem.Select("Code = '" + lsOriAssetItemCode + "' AND Description = '" + lsOriAssetItemDesc + "'")

                                        'New Row to be add into the Asset Item
                                        If lrowSelected.Length = 0 Then

                                            lowSelectedNew = dtblARItem.NewRow()
                                            ' The resolved sub category code, which is empty when
                                            ' the sub category is new. SubCategoryCode carries the
                                            ' sheet's code either way.
                                            lowSelectedNew("Fin_AR_SubCategory_Code") = fin_AR_SubCat_Code
                                            lowSelectedNew("SubCategoryCode") = Trim(.Rows(lintCounter).Item("SubCatCode"))
                                            lowSelectedNew("Code") = Trim(.Rows(lintCounter).Item("AssetItemCode"))
                                            lowSelectedNew("Description") = Trim(.Rows(lintCounter).Item("AssetItem"))

                                            ' The three dimension codes are either looked-up codes
                                            ' or profile defaults, and an empty string when the
                                            ' profile supplied none.
                                            lowSelectedNew("Fin_AR_BizSource_Code") = fin_AR_BizSource_Code
                                            lowSelectedNew("Fin_AR_Location_Code") = fin_AR_Location_Code
                                            lowSelectedNew("Fin_AR_Department_Code") = fin_AR_Department_Code

                                            ' A non-zero percentage wins and the fraction is
                                            ' stored as 0/0. For example, 20 with numerator 1 and
                                            ' denominator 5 stores 20, 0, 0. A zero percentage
                                            ' stores 0 plus the fraction, so 0 with 1 over 3
                                            ' stores 0, 3, 1.
                                            If fin_DepreciationRate <> 0.0# Then

                                                lowSelectedNew("DepreciationRatePercentage") = fin_DepreciationRate
                                                lowSelectedNew("DepreciationRateDenominator") = 0
                                                lowSelectedNew("DepreciationRateNumerator") = 0
                                            Else

                                                lowSelectedNew("DepreciationRatePercentage") = 0
                                                lowSelectedNew("DepreciationRateDenominator") = Denominator
                                                lowSelectedNew("DepreciationRateNumerator") = Numerator
                                            End If


                                            ' Stores the trimmed TypeofFinancing text, so asset
                                            ' items of any financing type are staged here, not
                                            ' only "1".
                                            lowSelectedNew("TypeOfFinancingCode") = lsDescription
                                            lowSelectedNew("ThresholdAmount") = fin_ThresholdAmount

                                            ' Threshold and net book value settings are copied
                                            ' exactly as read, with no check of their contents.
                                            lowSelectedNew("UseThreshold") = fin_UseThreshold
                                            lowSelectedNew("RestrictCarryForward") = fin_RestrictionCarryForward

                                            lowSelectedNew("NetBookValueRestrictionType") = fin_NetBookValueRestrictionType
                                            lowSelectedNew("NetBookValueRestrictionAmt") = fin_NetBookValueRestrictionAmt

                                            dtblARItem.Rows.Add(lowSelectedNew)

                                        End If

                                    End If

                                End If


                                'insert SubCat information
                                If lblnNext Then

                                    ' Staged only when the sub category was not found on file. The
                                    ' exact-match filter below keeps repeated sheet rows from
                                    ' adding it twice.
                                    If fin_AR_SubCat_Code = "" Then

                                        lsOriSubCatCode = Trim(.Rows(lintCounter).Item("SubCatCode"))
                                        lsOriSubCatCode = lsOriSubCatCode.Replace("'", "''")

                                        lsOriSubCatDesc = Trim(.Rows(lintCounter).Item("SubCat"))
                                        lsOriSubCatDesc = lsOriSubCatDesc.Replace("'", "''")


                                        ' Looks for an identical code and description pair already
                                        ' in the table, which can only be one staged by an earlier
                                        ' row, since a mismatched pair would have failed the row.
                                        lrowSelected = dtblARSubCat.Select("Code = '" + lsOriSubCatCode + "' AND Description = '" + lsOriSubCatDesc + "'")


                                        'New Row to be add into the SubCat
                                        If lrowSelected.Length = 0 Then

                                            lowSelectedNew = dtblARSubCat.NewRow()

                                            lowSelectedNew("Code") = Trim(.Rows(lintCounter).Item("SubCatCode"))
                                            lowSelectedNew("Description") = Trim(.Rows(lintCounter).Item("SubCat"))
                                            ' Empty when the main category is new.
                                            ' MainCategoryCode keeps the sheet's code so the
                                            ' staged rows can still be joined.
                                            lowSelectedNew("Fin_AR_MainCategory_Code") = fin_AR_MainCat_Code
                                            lowSelectedNew("MainCategoryCode") = Trim(.Rows(lintCounter).Item("MainCatCode"))


                                            dtblARSubCat.Rows.Add(lowSelectedNew)

                                        End If

                                    End If

                                End If

                                'insert MainCat information
                                If lblnNext Then

                                    ' Staged only when the main category was not found on file,
                                    ' using the same exact-match guard against duplicates.
                                    If fin_AR_MainCat_Code = "" Then

                                        lsOriMainCatCode = Trim(.Rows(lintCounter).Item("MainCatCode"))
                                        lsOriMainCatCode = lsOriMainCatCode.Replace("'", "''")

                                        lsOriMainCatDesc = Trim(.Rows(lintCounter).Item("MainCat"))
                                        lsOriMainCatDesc = lsOriMainCatDesc.Replace("'", "''")

                                        lrowSelected = dtblARMainCat.Select("Code = '" + lsOriMainCatCode + "' AND Description = '" + lsOriMainCatDesc + "'")

                                        'New Row to be add into the AR Main Category
                                        If lrowSelected.Length = 0 Then

                                            lowSelectedNew = dtblARMainCat.NewRow()
                                            lowSelectedNew("Code") = Trim(.Rows(lintCounter).Item("MainCatCode"))
                                            lowSelectedNew("Description") = Trim(.Rows(lintCounter).Item("MainCat"))
                                            ' Empty when the asset type is also being staged.
                                            ' AssetTypeCode keeps the sheet's code for the link.
                                            lowSelectedNew("Fin_AR_AssetType_Code") = fin_AR_AssetTypeCode
                                            lowSelectedNew("AssetTypeCode") = Trim(.Rows(lintCounter).Item("AssetTypeCode"))

                                            dtblARMainCat.Rows.Add(lowSelectedNew)

                                        End If

                                    End If

                                End If

                                'insert Type information
                                If lblnNext Then

                                    ' Staged only when the asset type was not found on file. As
                                    ' the top level it has only a code and a description.
                                    If fin_AR_AssetTypeCode = "" Then

                                        'Asset Type Code to be search in the dtblARType
                                        lsOriTypeCode = Trim(.Rows(lintCounter).Item("AssetTypeCode"))
                                        lsOriTypeCode = lsOriTypeCode.Replace("'", "''")

                                        lsOriTypeDesc = Trim(.Rows(lintCounter).Item("AssetType"))
                                        lsOriTypeDesc = lsOriTypeDesc.Replace("'", "''")


                                        ' Exact code and description match. A hit means an earlier
                                        ' row already staged this type, so nothing is added.
                                        lrowSelected = dtblARType.Select("Code = '" + lsOriTypeCode + "' AND Description = '" + lsOriTypeDesc + "'")

                                        'New Row to be add into the AR Asset Type
                                        If lrowSelected.Length = 0 Then

                                            lowSelectedNew = dtblARType.NewRow()
                                            lowSelectedNew("Code") = Trim(.Rows(lintCounter).Item("AssetTypeCode"))
                                            lowSelectedNew("Description") = Trim(.Rows(lintCounter).Item("AssetType"))

                                            dtblARType.Rows.Add(lowSelectedNew)

                                        End If

                                    End If

                                End If


                            Next
                        End If
                    End With
                End If
            End With

        Catch Ex As Exception
            ' Hands the exception to the shared handler. Error log entries and staged rows written
            ' before the exception are not removed.
            gclsError.gf_ErrorHandler(Ex, False)
            ' The method always reports failure after an exception, even when every row checked so
            ' far had passed.
            gf_ValidatedImportARCAExcel = False

        End Try
    End Function

End Class
