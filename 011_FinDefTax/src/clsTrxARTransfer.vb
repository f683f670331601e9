Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports FMergeDataAccess
Imports DrateTix
Imports FMergeUtilities.clsData
Imports System.Math

''' <summary>
''' Holds the data work behind a transfer screen. Each record in Trx_AR_Transfer_Main moves amounts
''' either from one AR asset item to another (financing code FINTYPE3 on both sides) or from one CA
''' item to another (FINTYPE2 on both sides), and has two Trx_AR_Transfer_Detail rows. The form is
''' set up first. Then the second gf_IntializeForm overload loads the financing type for each side,
''' and gf_Validate checks the input before a save or delete. The financing codes and descriptions
''' filled in during that second step are what gf_Validate and gf_SaveRecord compare and branch on.
''' </summary>
Public Class clsTrxARTransfer
    Inherits clsData

    ''' <summary>
    ''' Supplies gf_MainCat and gf_SubCat. These reload the main and sub category lookups from the
    ''' parent just selected, and are used when cascaded dropdowns are restored from a saved item.
    ''' </summary>
    Private pclsMARAssetRegister As New clsMARAssetRegister
    ''' <summary>
    ''' Supplies gf_AssetItem, which gf_RetrieveRecord uses to reload an asset item lookup from its
    ''' sub category and filter checkbox before the saved item is selected.
    ''' </summary>
    Private pclsTrxAREntry As New clsTrxAREntry
    ''' <summary>
    ''' Supplies gf_CAItem, which reloads a CA item lookup for the selected asset item before the
    ''' saved CA item is picked in it.
    ''' </summary>
    Private pclsTrxARCAEntry As New clsTrxARCAEntry

    ''' <summary>
    ''' Base-class override with an empty body, so it returns the Boolean default False. The
    ''' overload that takes a transfer code does the actual deletion.
    ''' </summary>
    Public Overrides Function gf_DeleteRecord() As Boolean

    End Function

    ''' <summary>
    ''' Empty override that returns False. The overloads below take the form controls they set up.
    ''' </summary>
    Public Overrides Function gf_IntializeForm() As Boolean

    End Function

    ''' <summary>
    ''' Empty override that returns Nothing. The two overloads further down do the retrieval.
    ''' </summary>
    Public Overrides Function gf_RetrieveRecord() As DataSet

    End Function

    ''' <summary>
    ''' Empty override that returns False. Saving goes through the overload that receives the form's
    ''' lookups and number boxes.
    ''' </summary>
    Public Overrides Function gf_SaveRecord() As Boolean

    End Function

    ''' <summary>
    ''' Empty override that returns False. Validation is done by the overload that receives the
    ''' ErrorProvider and the form controls.
    ''' </summary>
    Public Overrides Function gf_Validate() As Boolean

    End Function

    'Used to initialize form for the display of summary records in the data grid view inside of the form
    'upon form launch.
    Public Overloads Function gf_IntializeForm(ByRef dgvSummary As FMerge_DataGridView_Ext, ByRef txtYear As FMerge_TextBox, _
                                     ByRef cboPeriod As FMerge_LookUp, ByRef lblPeriod As Label, _
                                     ByRef cboFromAssetType As FMerge_LookUp, ByRef cboToAssetType As FMerge_LookUp) _
                                     As Boolean
        ' Runs three steps in order: bind the summary grid, set up the period controls, then
        ' configure both asset type lookups. An exception in any step goes to the error handler,
        ' and the steps after it are skipped.
        Try
            Dim dtsTrfTranx As DataSet
            Dim strSQLQuery As String

            ' The CTE puts two kinds of transfer into one row shape. The first branch joins the
            ' from/to asset item codes directly to M_AR_AssetItem and fills the four CA columns
            ' with empty strings. The second branch joins the from/to CA items and reaches their
            ' parent asset items through each CA item's Fin_AR_Item_Code. Saves write 0 into the
            ' unused code pair, so a record appears only in its own branch, provided no master row
            ' has code 0. Month '99' is excluded; other queries here use that value for the
            ' closing period.
            strSQLQuery = ";WITH tblTemp(Fin_AR_Trsf_Code, FromAssetItemCode, FromAssetItem, ToAssetItemCode, ToAssetItem, FromCAItemCode, " & _
                          "FromCAItem, ToCAItemCode, ToCAItem, FiscalMonth) AS " & _
                          "(" & _
                          "    SELECT Fin_AR_Trsf_Code, B.Code, B.Description, C.Code, C.Description, '', '', '', '', FiscalMonth " & _
                          "    FROM Trx_AR_Transfer_Main A WITH (NOLOCK) INNER JOIN M_AR_AssetItem B WITH (NOLOCK) ON " & _
                          "         ISNULL(A.Fin_From_AR_Item_Code, 0) = B.Fin_AR_Item_Code " & _
                          "         INNER JOIN M_AR_AssetItem C WITH (NOLOCK) ON ISNULL(A.Fin_To_AR_Item_Code,0) = C.Fin_AR_Item_Code " & _
                          "    WHERE A.CompanyID = '" & gCompanyID & "' AND FiscalMonth <> '99' AND " & _
                          "          FiscalYear = '" & gCurrentYear & "' " & _
                          "    UNION ALL " & _
                          "    SELECT Fin_AR_Trsf_Code, D.Code, D.Description, E.Code, E.Description, B.Code, B.Description, C.Code, " & _
                          "           C.Description, FiscalMonth " & _
                          "    FROM Trx_AR_Transfer_Main A WITH (NOLOCK) INNER JOIN M_AR_CAItem B WITH (NOLOCK) ON " & _
                          "         ISNULL(A.Fin_From_AR_CAItem_Code, 0) = B.Fin_AR_CAItem_Code " & _
                          "         INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON ISNULL(A.Fin_To_AR_CAItem_Code,0) = C.Fin_AR_CAItem_Code " & _
                          "         INNER JOIN M_AR_AssetItem D WITH (NOLOCK) ON B.Fin_AR_Item_Code = D.Fin_AR_Item_Code " & _
                          "         INNER JOIN M_AR_AssetItem E WITH (NOLOCK) ON C.Fin_AR_Item_Code = E.Fin_AR_Item_Code " & _
                          "    WHERE A.CompanyID = '" & gCompanyID & "' AND FiscalMonth <> '99' AND " & _
                          "          FiscalYear = '" & gCurrentYear & "'" & _
                          ") SELECT * FROM tblTemp " & _
                          "ORDER BY CAST(FiscalMonth as int), FromAssetItemCode, ToAssetItemCode, FromCAItemCode, ToCAItemCode"

            ' Rows are sorted by CAST(FiscalMonth as int). Months stored as the text '2', '9' and
            ' '10' therefore list as 2, 9, 10 rather than in text order 10, 2, 9. Ties are then
            ' ordered by the from asset, to asset, from CA and to CA codes.
            dtsTrfTranx = gf_ExecuteDataset(strSQLQuery)

            ' The column names used below must match the CTE's column list. Columns looks a column
            ' up by name and returns nothing for an unknown name, so setting a property on it
            ' would throw and land in the Catch.
            With dgvSummary.dgvData
                .DataSource = dtsTrfTranx.Tables(0)
                .Refresh()
                ' The transfer code and both asset item codes are hidden but remain in the bound
                ' table, so each grid row still carries the keys of its record.
                .Columns("Fin_AR_Trsf_Code").Visible = False
                .Columns("FromAssetItemCode").Visible = False
                .Columns("ToAssetItemCode").Visible = False

                ' Asset items show only their descriptions, while CA items show both code and
                ' description. Asset item transfers show blank CA cells because the query returns
                ' empty strings for those columns.
                .Columns("FromAssetItem").HeaderText = "From Asset Item Desc"
                .Columns("FromAssetItem").Width = 110
                .Columns("ToAssetItem").HeaderText = "To Asset Item Desc"
                .Columns("ToAssetItem").Width = 110
                .Columns("FromCAItemCode").HeaderText = "From CA Item Code"
                .Columns("FromCAItemCode").Width = 90
                .Columns("FromCAItem").HeaderText = "From CA Item Desc"
                .Columns("FromCAItem").Width = 110
                .Columns("ToCAItemCode").HeaderText = "To CA Item Code"
                .Columns("ToCAItemCode").Width = 90
                .Columns("ToCAItem").HeaderText = "To CA Item Desc"
                .Columns("ToCAItem").Width = 110
                ' The period column shows the stored month text. Numeric ordering comes from the
                ' query, so sorting on this column inside the grid would fall back to text order.
                .Columns("FiscalMonth").HeaderText = "Period"
                .Columns("FiscalMonth").Width = 45
            End With

            'Initializes the group of controls within the period part of the form (Year part,
            'Period part and Closing Period part textboxes/dropdown).
            gs_ARTranxInitializePeriod(txtYear, cboPeriod, lblPeriod)

            'From Asset Type dropdown control lookup intialization
            With cboFromAssetType
                ' Lists only the current company's asset types, ordered by Code, with the
                ' Description column as the lookup's ReturnValue.
                .ConnectionString = strConnection
                .SetQuerry = "SELECT Fin_AR_AssetType_Code, Code, Description FROM M_AR_AssetsType WITH (NOLOCK)"
                .WhereClause = "WHERE CompanyID = '" & gCompanyID & "'"
                .OrderBy = "ORDER BY Code"
                .ReturnValue = "Description"
            End With

            'To Asset Type dropdown control lookup intialization
            With cboToAssetType
                ' Configured exactly like the From lookup, so both sides of a transfer offer the
                ' same list of asset types.
                .ConnectionString = strConnection
                .SetQuerry = "SELECT Fin_AR_AssetType_Code, Code, Description FROM M_AR_AssetsType WITH (NOLOCK)"
                .WhereClause = "WHERE CompanyID = '" & gCompanyID & "'"
                .OrderBy = "ORDER BY Code"
                .ReturnValue = "Description"
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            Exit Function
        End Try

    End Function

    'To initialize form with Asset Item's Associated Main Category, Sub Category and Type of Financing values
    'when the user clicks on either From/To Asset Item dropdown as a validation check to ensure from/to Type of
    'Financing is the same; Asset Item's The section activity info table's Main categories dropdowns are also updated
    'such that the Main categories with the associated Sub categories values shows up in the Main categories dropdown.
    Public Overloads Function gf_IntializeForm(ByRef cboAssetItem As FMerge_LookUp, _
                                     ByRef chkFilterOption As CheckBox, _
                                     ByRef cboAssetType As FMerge_LookUp, _
                                     ByRef cboMainCat As FMerge_LookUp, _
                                     ByRef cboSubCat As FMerge_LookUp, _
                                     ByRef sTypeOFFinance As String, ByRef txtTypeFinance As FMerge_TextBox) As Boolean
        ' Looks up the chosen asset item's asset type, main category, sub category and financing
        ' type in one query and copies them onto the form. The financing code and description set
        ' here are the values gf_Validate later compares between the From and To sides, so this
        ' must run for both sides before validation.
        Try
            Dim dtsAssetCategoryDetails As New DataSet
            Dim strQuery As String

            ' The item's sub category leads to its main category. The M_SystemParameter row of
            ' ParameterType 'FINANCINGTYPE' whose ParameterID equals the item's
            ' TypeOfFinancingCode supplies the financing description. Every join is inner, so an
            ' item without a matching sub category, main category or financing parameter returns
            ' no row, and the outputs keep their earlier values.
            strQuery = "SELECT Fin_AR_AssetType_Code, C.Fin_AR_MainCategory_Code, B.Fin_AR_SubCategory_Code, " & _
                       "TypeOfFinancingCode, " & _
                       "       D.Description AS TypeFinance " & _
                       "FROM M_AR_AssetItem A WITH (NOLOCK) INNER JOIN M_AR_SubCategory B WITH (NOLOCK) ON " & _
                       "     A.Fin_AR_SubCategory_Code = B.Fin_AR_SubCategory_Code " & _
                       "     INNER JOIN M_AR_MainCategory C WITH (NOLOCK) ON B.Fin_AR_MainCategory_Code = C.Fin_AR_MainCategory_Code " & _
                       "     INNER JOIN M_SystemParameter D WITH (NOLOCK) ON ParameterID = TypeOfFinancingCode " & _
                       "WHERE A.CompanyID = '" & gCompanyID & "' AND A.Fin_AR_Item_Code = '" & cboAssetItem.Text("Fin_AR_Item_Code") & _
                       "' AND " & "      ParameterType ='FINANCINGTYPE'"

            dtsAssetCategoryDetails = gf_ExecuteDataset(strQuery)

            With dtsAssetCategoryDetails
                ' Only Rows(0) is read. If the tables or rows are empty, nothing on the form
                ' changes and no error is raised.
                If .Tables.Count > 0 Then
                    Dim dtbAssetCategoryDetails As DataTable
                    dtbAssetCategoryDetails = .Tables(0)

                    If dtbAssetCategoryDetails.Rows.Count > 0 Then
                        ' With the filter checkbox ticked, the category dropdowns are filled from
                        ' the item, top down. The asset type is set first, then the main category
                        ' list is reloaded for it and the main category set, then the sub category
                        ' list is reloaded and the sub category set. Each reload must come before
                        ' the ReturnID on the child; otherwise the child ID would be looked for in
                        ' the list that belonged to the previous parent.
                        If chkFilterOption.Checked = True Then
                            cboAssetType.ReturnID(CStr(dtbAssetCategoryDetails.Rows(0)("Fin_AR_AssetType_Code")), _
                                                  "Fin_AR_AssetType_Code")
                            pclsMARAssetRegister.gf_MainCat(cboAssetType, cboMainCat)
                            cboMainCat.ReturnID(CStr(dtbAssetCategoryDetails.Rows(0)("Fin_AR_MainCategory_Code")), _
                                                "Fin_AR_MainCategory_Code")
                            pclsMARAssetRegister.gf_SubCat(cboMainCat, cboSubCat)
                            cboSubCat.ReturnID(CStr(dtbAssetCategoryDetails.Rows(0)("Fin_AR_SubCategory_Code")), _
                                               "Fin_AR_SubCategory_Code")
                        End If
                        ' sTypeOFFinance receives the code that the validation, save and retrieve
                        ' branches compare with "FINTYPE2" and "FINTYPE3". txtTypeFinance shows
                        ' the description. Both are set whether or not the checkbox is ticked.
                        sTypeOFFinance = CStr(dtbAssetCategoryDetails.Rows(0)("TypeOfFinancingCode"))

                        txtTypeFinance.Text = CStr(dtbAssetCategoryDetails.Rows(0)("TypeFinance"))
                    End If
                    dtbAssetCategoryDetails = Nothing
                End If
            End With
        Catch ex As Exception
            ' On failure both financing outputs are blanked, so the financing type of a previously
            ' chosen item does not stay on the form after its replacement failed to load.
            sTypeOFFinance = ""
            txtTypeFinance.Text = ""
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    'Used to validate form before performing either a save or delete operation of a record from the db
    Public Overloads Function gf_Validate(ByRef ErrorProvider As System.Windows.Forms.ErrorProvider, _
                                ByRef sFinCode As String, _
                                ByRef cboPeriod As FMerge_LookUp, _
                                ByRef chkFromFilterOption As CheckBox, _
                                ByRef cboFromAssetType As FMerge_LookUp, _
                                ByRef cboFromMainCat As FMerge_LookUp, _
                                ByRef cboFromSubCat As FMerge_LookUp, _
                                ByRef cboFromAssetItem As FMerge_LookUp, _
                                ByRef cboFromCAItem As FMerge_LookUp, _
                                ByRef chkToFilterOption As CheckBox, _
                                ByRef cboToAssetType As FMerge_LookUp, _
                                ByRef cboToMainCat As FMerge_LookUp, _
                                ByRef cboToSubCat As FMerge_LookUp, _
                                ByRef cboToAssetItem As FMerge_LookUp, _
                                ByRef cboToCAItem As FMerge_LookUp, _
                                ByRef txtFromTypeFinance As FMerge_TextBox, _
                                ByRef txtToTypeFinance As FMerge_TextBox, _
                                ByRef txtCVQualifying As FMerge_NumberBox, _
                                ByRef sFromTypeOFFinance As String, _
                                ByRef sToTypeOFFinance As String, _
                                ByRef txtExpenditure As FMerge_NumberBox, _
                                ByRef txtResidual As FMerge_NumberBox) As Boolean
        ' Checks run in a fixed order and stop at the first failure, which marks one or two
        ' controls and returns False. The order is: required fields, different From and To items,
        ' equal financing type, CA items for FINTYPE2, duplicate record, carry-forward threshold,
        ' CA amount caps, and finally entry records for the To side. Database probes come after
        ' the field checks, so they only run once the input is complete.
        Try
            Dim bRestrictCarryForward As Boolean
            Dim dThresholdAmt As Double
            Dim dTotalCarryForward As Double
            Dim dTotalExpenditureCarryForward As Double
            Dim dTotalResidualCarryForward As Double
            Dim intCount As Integer
            Dim dtsValidateEntry As DataSet
            Dim strQuery As String
            Dim strFromAssetItemCode As String = ""
            Dim strToAssetItemCode As String = ""
            Dim strFromCAItemCode As String = ""
            Dim strToCAItemCode As String = ""

            ' Validation starts as passed, and each failing branch sets the result to False before
            ' exiting.
            gf_Validate = True

            ' Only the ErrorProvider passed in is cleared. The threshold and CA amount checks
            ' further down write to mdiMain.ErrorProvider instead.
            ErrorProvider.Clear()
            dtsValidateEntry = New DataSet

            ' A period is required only when gTransactionYearType is anything other than "YEAR".
            If gTransactionYearType <> "YEAR" Then
                If cboPeriod.Text.Trim = "" Then
                    ErrorProvider.SetError(cboPeriod, resourcesError.GetString("InvARPeriod"))
                    gf_Validate = False
                    Exit Function
                End If
            End If

            ' With the filter checkbox unticked, the From asset type, main category and sub
            ' category must each be filled, in that order of checking. With it ticked, these are
            ' filled from the item by the second gf_IntializeForm overload, so only the asset item
            ' is checked.
            If chkFromFilterOption.Checked = False Then
                If cboFromAssetType.Text.Trim = "" Then
                    ErrorProvider.SetError(cboFromAssetType, resourcesError.GetString("InvARAssetType"))
                    gf_Validate = False
                    Exit Function
                ElseIf cboFromMainCat.Text.Trim = "" Then
                    ErrorProvider.SetError(cboFromMainCat, resourcesError.GetString("InvalidMainCatDesc"))
                    gf_Validate = False
                    Exit Function
                ElseIf cboFromSubCat.Text.Trim = "" Then
                    ErrorProvider.SetError(cboFromSubCat, resourcesError.GetString("InvalidSubCatDesc"))
                    gf_Validate = False
                    Exit Function
                End If
            End If
            ' The asset item is required whether or not the filter checkbox is ticked.
            If cboFromAssetItem.Text.Trim = "" Then
                ErrorProvider.SetError(cboFromAssetItem, resourcesError.GetString("InvalidAssetItemDesc"))
                gf_Validate = False
                Exit Function
            End If

            ' The same rules as for the From side, applied to the To controls.
            If chkToFilterOption.Checked = False Then
                If cboToAssetType.Text.Trim = "" Then
                    ErrorProvider.SetError(cboToAssetType, resourcesError.GetString("InvARAssetType"))
                    gf_Validate = False
                    Exit Function
                ElseIf cboToMainCat.Text.Trim = "" Then
                    ErrorProvider.SetError(cboToMainCat, resourcesError.GetString("InvalidMainCatDesc"))
                    gf_Validate = False
                    Exit Function
                ElseIf cboToSubCat.Text.Trim = "" Then
                    ErrorProvider.SetError(cboToSubCat, resourcesError.GetString("InvalidSubCatDesc"))
                    gf_Validate = False
                    Exit Function
                End If
            End If
            If cboToAssetItem.Text.Trim = "" Then
                ErrorProvider.SetError(cboToAssetItem, resourcesError.GetString("InvalidAssetItemDesc"))
                gf_Validate = False
                Exit Function
            End If
            ' The item IDs come from the lookups' Fin_AR_Item_Code column, not from the displayed
            ' text. Two items with the same description but different codes therefore pass the
            ' check below.
            strFromAssetItemCode = cboFromAssetItem.Text("Fin_AR_Item_Code")
            strToAssetItemCode = cboToAssetItem.Text("Fin_AR_Item_Code")

            ' A transfer from an item to itself is rejected, and the error is shown on the To
            ' item.
            If strFromAssetItemCode = strToAssetItemCode Then
                ErrorProvider.SetError(cboToAssetItem, resourcesError.GetString("InvFromToAssetItemDesc"))
                gf_Validate = False
                Exit Function
            End If

            ' Compares the financing descriptions displayed on both sides. Only when they match do
            ' the code-based branches below treat both sides as sharing one financing type.
            If txtFromTypeFinance.Text <> txtToTypeFinance.Text Then
                ErrorProvider.SetError(txtToTypeFinance, resourcesError.GetString("InvFromToTypeFinance"))
                gf_Validate = False
                Exit Function
            End If

            ' For FINTYPE2 on both sides the transfer is between CA items. Both CA lookups must
            ' then be filled, and their IDs become the keys for the duplicate and amount checks.
            ' For any other type the CA codes stay as empty strings.
            If sFromTypeOFFinance = "FINTYPE2" And sToTypeOFFinance = "FINTYPE2" Then
                If cboFromCAItem.Text.Trim = "" Then
                    ErrorProvider.SetError(cboFromCAItem, resourcesError.GetString("InvalidCAItemDesc"))
                    gf_Validate = False
                    Exit Function
                End If
                If cboToCAItem.Text.Trim = "" Then
                    ErrorProvider.SetError(cboToCAItem, resourcesError.GetString("InvalidCAItemDesc"))
                    gf_Validate = False
                    Exit Function
                End If
                strFromCAItemCode = cboFromCAItem.Text("Fin_AR_CAItem_Code")
                strToCAItemCode = cboToCAItem.Text("Fin_AR_CAItem_Code")
            End If

            'sp_Trx_AR_Transfer_ValidateEntry : To check whether records ALREADY EXISTS in the Trx_AR_Transfer_Main table before insert/update
            strQuery = "SELECT * FROM Trx_AR_Transfer_Main WITH (NOLOCK) WHERE CompanyID = '" & gCompanyID & "' " & _
                   "AND FiscalYear = '" & gCurrentYear & "' " & "AND " & _
                   "FiscalMonth = '" & cboPeriod.Text("FiscalMonth") & "' "

            ' The duplicate probe matches company, year and period, and is narrowed by the CA item
            ' pair for FINTYPE2 or by the asset item pair for FINTYPE3. When both codes are
            ' neither of these, no pair filter is added, so any transfer in the same period counts
            ' as a match.
            If sFromTypeOFFinance = "FINTYPE2" And sToTypeOFFinance = "FINTYPE2" Then
                strQuery = strQuery & " AND Fin_From_AR_CAItem_Code = '" & strFromCAItemCode & "' AND " & _
                           "Fin_To_AR_CAItem_Code = '" & strToCAItemCode & "'"
            End If

            If sFromTypeOFFinance = "FINTYPE3" And sToTypeOFFinance = "FINTYPE3" Then
                strQuery = strQuery & " AND Fin_From_AR_Item_Code = '" & strFromAssetItemCode & "' AND " & _
                           "Fin_To_AR_Item_Code = '" & strToAssetItemCode & "'"
            End If
            ' When editing, sFinCode holds the record's own code and excludes it, so re-saving an
            ' unchanged record does not collide with itself. A new record passes "" and skips this
            ' filter.
            If sFinCode <> "" Then
                strQuery = strQuery & " AND Fin_AR_Trsf_Code <> '" & sFinCode & "'"
            End If

            ' Any returned row means the combination already exists.
            dtsValidateEntry = gf_ExecuteDataset(strQuery)

            With dtsValidateEntry
                If .Tables.Count > 0 Then
                    Dim dtbValidateEntry As DataTable
                    dtbValidateEntry = .Tables(0)
                    ' A match marks the period (unless years are not split into periods) and the
                    ' item pair that clashed, then fails validation.
                    If dtbValidateEntry.Rows.Count > 0 Then
                        If gTransactionYearType <> "YEAR" Then
                            ErrorProvider.SetError(cboPeriod, resourcesError.GetString("InvalidDuplicateRecords"))
                        End If

                        If sFromTypeOFFinance = "FINTYPE3" And sToTypeOFFinance = "FINTYPE3" Then
                            ErrorProvider.SetError(cboFromAssetItem, resourcesError.GetString("InvalidDuplicateRecords"))
                            ErrorProvider.SetError(cboToAssetItem, resourcesError.GetString("InvalidDuplicateRecords"))
                        End If
                        If sFromTypeOFFinance = "FINTYPE2" And sToTypeOFFinance = "FINTYPE2" Then
                            ErrorProvider.SetError(cboFromCAItem, resourcesError.GetString("InvalidDuplicateRecords"))
                            ErrorProvider.SetError(cboToCAItem, resourcesError.GetString("InvalidDuplicateRecords"))
                        End If
                        gf_Validate = False
                        Exit Function
                    End If
                    dtbValidateEntry = Nothing
                End If
            End With

            ' Reads the To item's carry-forward flag and threshold. If no row comes back,
            ' bRestrictCarryForward stays False and the threshold check below is skipped.
            strQuery = "SELECT RestrictCarryForward, ThresholdAmount FROM M_AR_AssetItem WITH (NOLOCK) " & _
                       "WHERE CompanyID = '" & gCompanyID & "' AND Fin_AR_Item_Code = '" & strToAssetItemCode & "'"

            dtsValidateEntry = gf_ExecuteDataset(strQuery)

            With dtsValidateEntry
                If .Tables.Count > 0 Then
                    Dim dtbValidateEntry As DataTable
                    dtbValidateEntry = .Tables(0)
                    If dtbValidateEntry.Rows.Count > 0 Then
                        bRestrictCarryForward = IsDBBitNull(dtbValidateEntry.Rows(0)("RestrictCarryForward"))
                        dThresholdAmt = IsDBNumberNull(dtbValidateEntry.Rows(0)("ThresholdAmount"))
                    End If
                    dtbValidateEntry = Nothing
                End If
            End With

            ' When the To item restricts carry-forward, the qualifying amount entered plus the To
            ' item's computed carry-forward may not exceed its threshold. For example, with a
            ' carry-forward of 5,700 and a threshold of 6,000, entering 300 gives 6,000 and
            ' passes, while entering 500 gives 6,200 and fails.
            If bRestrictCarryForward = True Then

                ' The total comes back through the ByRef argument. This sub reports its own errors
                ' without rethrowing, so validation continues with whatever total the sub last
                ' assigned.
                Call ps_retrieveToCFQualiAndNon(sFromTypeOFFinance, sToTypeOFFinance, _
                                                strFromAssetItemCode, strToAssetItemCode, _
                                                strFromCAItemCode, strToCAItemCode, _
                                                cboPeriod.Text("FiscalMonth"), dTotalCarryForward)

                ' The comparison is strictly greater-than, so a sum exactly equal to the threshold
                ' is allowed.
                If (IsDBNumberNull(txtCVQualifying.Text) + dTotalCarryForward) > dThresholdAmt Then
                    mdiMain.ErrorProvider.SetError(txtCVQualifying, resourcesError.GetString("RestrictQualiCFToThreshold"))
                    mdiMain.ErrorProvider.SetError(cboToAssetItem, resourcesError.GetString("RestrictQualiCFToThreshold"))
                    gf_Validate = False
                    Exit Function
                End If
            End If

            ' For CA transfers, the entered expenditure and the entered residual are each capped
            ' by totals that ps_RetrieveValidatedCAAmt works out for the From CA item and for
            ' transfers already saved between the same CA pair in this period.
            If sFromTypeOFFinance = "FINTYPE2" And sToTypeOFFinance = "FINTYPE2" Then
                ' This sub rethrows on failure. A database or conversion error here therefore ends
                ' up in this function's Catch and fails validation.
                Call ps_RetrieveValidatedCAAmt(strFromCAItemCode, strToCAItemCode, _
                                               cboPeriod.Text("FiscalMonth"), _
                                               dTotalExpenditureCarryForward, dTotalResidualCarryForward)

                ' For example, if the sub returns 12,000 as the expenditure total, entering 12,000
                ' passes and entering 12,500 marks the expenditure box and the From item.
                If IsDBNumberNull(txtExpenditure.Text) > dTotalExpenditureCarryForward Then
                    mdiMain.ErrorProvider.SetError(txtExpenditure, resourcesError.GetString("InvalidTransfer"))
                    mdiMain.ErrorProvider.SetError(cboFromAssetItem, resourcesError.GetString("InvalidTransfer"))
                    gf_Validate = False
                    Exit Function
                End If

                ' The same cap is applied to the residual amount against the residual total.
                If IsDBNumberNull(txtResidual.Text) > dTotalResidualCarryForward Then
                    mdiMain.ErrorProvider.SetError(txtResidual, resourcesError.GetString("InvalidTransfer"))
                    mdiMain.ErrorProvider.SetError(cboFromAssetItem, resourcesError.GetString("InvalidTransfer"))
                    gf_Validate = False
                    Exit Function
                End If
            End If

            If sFromTypeOFFinance = "FINTYPE2" And sToTypeOFFinance = "FINTYPE2" Then
                ' A CA transfer needs the To asset item to have a Trx_AR_Entry_Main row for the
                ' current year, and the To CA item a Trx_AR_CAEntry_Main row for that year. The
                ' count is reset to 0 before each probe, so an empty result set counts as no
                ' record.
                intCount = 0

                'sp_Trx_AR_CAEntry_Retrieve : To check whether ASSET ITEM with a specific Year ALREADY EXISTS in the Trx_AR_Entry_Main 
                'table before insert/update
                strQuery = "SELECT * FROM Trx_AR_Entry_Main WITH (NOLOCK) WHERE CompanyID = '" & gCompanyID & "' " & _
                   "AND Fin_AR_Item_Code = '" & strToAssetItemCode & "' AND " & _
                   "FiscalYear = '" & gCurrentYear & "'"

                ' Only the number of rows matters; the columns are not read.
                dtsValidateEntry = gf_ExecuteDataset(strQuery)

                With dtsValidateEntry
                    If .Tables.Count > 0 Then
                        Dim dtbValidateEntry As DataTable
                        dtbValidateEntry = .Tables(0)
                        intCount = dtbValidateEntry.Rows.Count
                        dtbValidateEntry = Nothing
                    End If
                End With

                ' With no entry record for the To asset item this year, validation fails with
                ' TrfToARItemNoRecord.
                If intCount = 0 Then
                    ErrorProvider.SetError(cboToAssetItem, resourcesError.GetString("TrfToARItemNoRecord"))
                    gf_Validate = False
                    Exit Function
                End If

                ' Reset so that the asset item count above cannot satisfy the CA item check below.
                intCount = 0

                'sp_Trx_AR_CAEntry_Retrieve : To check whether CA ITEM with a specific Year ALREADY EXISTS in the Trx_AR_CAEntry_Main 
                'table before insert/update
                strQuery = "SELECT * FROM Trx_AR_CAEntry_Main WITH (NOLOCK) WHERE CompanyID = '" & gCompanyID & "' " & _
                    "AND Fin_AR_CAItem_Code = '" & strToCAItemCode & "' AND " & _
                    "FiscalYear = '" & gCurrentYear & "'"

                dtsValidateEntry = gf_ExecuteDataset(strQuery)

                With dtsValidateEntry
                    If .Tables.Count > 0 Then
                        Dim dtbValidateEntry As DataTable
                        dtbValidateEntry = .Tables(0)
                        intCount = dtbValidateEntry.Rows.Count
                        dtbValidateEntry = Nothing
                    End If
                End With

                ' Fails when the To CA item has no CA entry in the current year.
                If intCount = 0 Then
                    ErrorProvider.SetError(cboToCAItem, resourcesError.GetString("TrfToCAItemNoRecord"))
                    gf_Validate = False
                    Exit Function
                End If
            End If

            If sFromTypeOFFinance = "FINTYPE3" And sToTypeOFFinance = "FINTYPE3" Then
                ' An asset item transfer only requires the To asset item's Trx_AR_Entry_Main
                ' record for the year; no CA check applies to it.
                intCount = 0

                'sp_Trx_AR_CAEntry_Retrieve : To check whether ASSET ITEM with a specific Year ALREADY EXISTS in the Trx_AR_Entry_Main 
                'table before insert/update
                strQuery = "SELECT * FROM Trx_AR_Entry_Main WITH (NOLOCK) WHERE CompanyID = '" & gCompanyID & "' " & _
                    "AND Fin_AR_Item_Code = '" & strToAssetItemCode & "' AND " & _
                    "FiscalYear = '" & gCurrentYear & "'"

                dtsValidateEntry = gf_ExecuteDataset(strQuery)

                With dtsValidateEntry
                    If .Tables.Count > 0 Then
                        Dim dtbValidateEntry As DataTable
                        dtbValidateEntry = .Tables(0)
                        intCount = dtbValidateEntry.Rows.Count
                        dtbValidateEntry = Nothing
                    End If
                End With

                If intCount = 0 Then
                    ErrorProvider.SetError(cboToAssetItem, resourcesError.GetString("TrfToARItemNoRecord"))
                    gf_Validate = False
                    Exit Function
                End If
            End If

        Catch ex As Exception
            ' Any exception counts as a failed validation. The handler receives False here, while
            ' the initialize, save and delete methods pass True.
            gclsError.gf_ErrorHandler(ex, False)
            gf_Validate = False
        End Try
    End Function

    ''' <summary>
    ''' Works out the To item's qualifying carry-forward from five running totals. Current-year
    ''' queries are filtered by the To item or by the transfer pair. Previous-year queries read the
    ''' closing period '99', and one current-year query reads the period from retrieveMaxPeriod.
    ''' Each query returns a single aggregate row wrapped in ISNULL, so missing data adds 0.
    ''' FINTYPE2 queries reach the To asset item through its CA items, and FINTYPE3 queries use the
    ''' transfer's asset item columns directly.
    ''' </summary>
    Private Sub ps_retrieveToCFQualiAndNon(ByRef sFromTypeOFFinance As String, _
                                           ByRef sToTypeOFFinance As String, _
                                           ByRef sFin_From_AR_Item_Code As String, _
                                           ByRef sFin_To_AR_Item_Code As String, _
                                           ByRef sFin_From_AR_CAItem_Code As String, _
                                           ByRef sFin_To_AR_CAItem_Code As String, _
                                           ByRef sFiscalMonth As String, _
                                           ByRef dTotalCarryForward As Double)
        Try
            Dim dtsRetrieve As New DataSet
            Dim strQuery As String
            ' retrievePreviousFinancialYear supplies the year used by the closing-period '99'
            ' queries further down.
            Dim strPreviousYear As String = retrievePreviousFinancialYear()
            Dim dTotalExpiredAmt As Double = 0
            Dim dTotalImpairmentAmt As Double = 0
            Dim dTotalTransferredToAmt As Double = 0
            Dim dTotalDisposalAmt As Double = 0
            Dim dTotalTransferredFromAmt As Double = 0

            ' Reset before any addition, so the ByRef total never keeps the caller's value once
            ' this line has run.
            dTotalCarryForward = 0

            ' For a CA transfer, this sums the qualifying CVAmt already transferred between the
            ' same From and To CA items in this year and month. The sum goes into
            ' dTotalExpiredAmt, which the final formula subtracts. CAST(FiscalMonth AS int)
            ' compared with the quoted month makes SQL Server convert the text to int, so a stored
            ' '03' matches a passed '3'.
            If sFromTypeOFFinance = "FINTYPE2" And sToTypeOFFinance = "FINTYPE2" Then
                '****CA Item Qualifying Transactions*****
                'Gets the Transfer From Amounts of the current year for the selected period
                strQuery = "SELECT ISNULL(SUM(ISNULL(CVAmt,0)),0) AS CVAmt " & _
                           "FROM Trx_AR_Transfer_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                           "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                           "WHERE FiscalYear = '" & gCurrentYear & "' AND CAST(FiscalMonth AS int) = '" & sFiscalMonth & "' AND " & _
                           "      CompanyID = '" & gCompanyID & "' AND Fin_From_AR_CAItem_Code = '" & sFin_From_AR_CAItem_Code & "' AND " & _
                           "      Fin_To_AR_CAItem_Code = '" & sFin_To_AR_CAItem_Code & "' AND DataType = 'QUALIFYING'"
                dtsRetrieve = gf_ExecuteDataset(strQuery)
                With dtsRetrieve
                    If .Tables.Count > 0 Then
                        Dim dtbRetrieve As DataTable
                        dtbRetrieve = .Tables(0)
                        If dtbRetrieve.Rows.Count > 0 Then
                            ' Rows(0) is the only row, because a SUM without GROUP BY always
                            ' returns exactly one row, even when nothing matches.
                            dTotalExpiredAmt += IsDBNumberNull(dtbRetrieve.Rows(0)("CVAmt"))
                        End If
                        dtbRetrieve = Nothing
                    End If
                End With
            End If

            ' The asset item version of the same sum, filtered by the From and To asset item pair
            ' instead of the CA pair.
            If sFromTypeOFFinance = "FINTYPE3" And sToTypeOFFinance = "FINTYPE3" Then
                '****Asset Item Qualifying Transactions*****
                'Gets the Transfer From Amounts of the current year for the selected period
                strQuery = "SELECT ISNULL(SUM(ISNULL(CVAmt,0)),0) AS CVAmt " & _
                           "FROM Trx_AR_Transfer_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                           "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                           "WHERE FiscalYear = '" & gCurrentYear & "' AND CAST(FiscalMonth AS int) = '" & sFiscalMonth & "' AND " & _
                           "      CompanyID = '" & gCompanyID & "' AND Fin_From_AR_Item_Code = '" & sFin_From_AR_Item_Code & "' AND " & _
                           "      Fin_To_AR_Item_Code = '" & sFin_To_AR_Item_Code & "' AND DataType = 'QUALIFYING'"
                dtsRetrieve = gf_ExecuteDataset(strQuery)
                With dtsRetrieve
                    If .Tables.Count > 0 Then
                        Dim dtbRetrieve As DataTable
                        dtbRetrieve = .Tables(0)
                        If dtbRetrieve.Rows.Count > 0 Then
                            dTotalExpiredAmt += IsDBNumberNull(dtbRetrieve.Rows(0)("CVAmt"))
                        End If
                        dtbRetrieve = Nothing
                    End If
                End With
            End If

            'Gets the AP Amount of the current year
            strQuery = "SELECT ISNULL(SUM(ISNULL(PrincipleAmt,0)),0) AS PrincipleAmt " & _
                       "FROM Trx_AR_HPEntry_Main A WITH (NOLOCK) INNER JOIN Trx_AR_HPEntry_Detail B WITH (NOLOCK) ON " & _
                       "     A.Fin_AR_HPEntry_Code = B.Fin_AR_HPEntry_Code " & _
                       "     INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON A.Fin_AR_CAItem_Code = C.Fin_AR_CAItem_Code " & _
                       "WHERE FiscalYear = '" & gCurrentYear & "' AND " & _
                       "      A.CompanyID = '" & gCompanyID & "' AND " & _
                       "      Fin_AR_Item_Code = '" & sFin_To_AR_Item_Code & "' AND DataType = 'QUALIFYING'"
            ' Sums qualifying PrincipleAmt from Trx_AR_HPEntry rows in any month of the current
            ' year whose CA item belongs to the To asset item. The result is kept in
            ' dTotalImpairmentAmt and is added in the final formula.
            dtsRetrieve = gf_ExecuteDataset(strQuery)
            With dtsRetrieve
                If .Tables.Count > 0 Then
                    Dim dtbRetrieve As DataTable
                    dtbRetrieve = .Tables(0)
                    If dtbRetrieve.Rows.Count > 0 Then
                        dTotalImpairmentAmt += IsDBNumberNull(dtbRetrieve.Rows(0)("PrincipleAmt"))
                    End If
                    dtbRetrieve = Nothing
                End If
            End With

            ' For CA transfers, three current-year sums cover every CA item whose parent is the To
            ' asset item. These are transfers leaving such CA items, transfers arriving at them,
            ' and disposals of them. No month filter applies, so all periods of the current year
            ' count.
            If sFromTypeOFFinance = "FINTYPE2" And sToTypeOFFinance = "FINTYPE2" Then
                'Gets the Transfer From (Negative) Amount of the current year
                strQuery = "SELECT ISNULL(SUM(ISNULL(CVAmt,0)) * -1,0) AS CVAmt " & _
                           "FROM Trx_AR_Transfer_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                           "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                           "     INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON A.Fin_From_AR_CAItem_Code = Fin_AR_CAItem_Code " & _
                           "WHERE FiscalYear = '" & gCurrentYear & "' AND " & _
                           "      A.CompanyID = '" & gCompanyID & "' AND " & _
                           "      Fin_AR_Item_Code = '" & sFin_To_AR_Item_Code & "' AND DataType = 'QUALIFYING'"
                ' Outgoing transfers are negated in SQL by * -1, so adding them here lowers
                ' dTotalTransferredToAmt.
                dtsRetrieve = gf_ExecuteDataset(strQuery)
                With dtsRetrieve
                    If .Tables.Count > 0 Then
                        Dim dtbRetrieve As DataTable
                        dtbRetrieve = .Tables(0)
                        If dtbRetrieve.Rows.Count > 0 Then
                            dTotalTransferredToAmt += IsDBNumberNull(dtbRetrieve.Rows(0)("CVAmt"))
                        End If
                        dtbRetrieve = Nothing
                    End If
                End With

                'Gets the Transfer To Amount of the current year
                strQuery = "SELECT ISNULL(SUM(ISNULL(CVAmt,0)),0) AS CVAmt " & _
                           "FROM Trx_AR_Transfer_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                           "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                           "     INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON A.Fin_To_AR_CAItem_Code = Fin_AR_CAItem_Code " & _
                           "WHERE FiscalYear = '" & gCurrentYear & "' AND " & _
                           "      A.CompanyID = '" & gCompanyID & "' AND " & _
                           "      Fin_AR_Item_Code = '" & sFin_To_AR_Item_Code & "' AND DataType = 'QUALIFYING'"
                ' Incoming transfers are added to the same total. For example, 800 out and 1,100
                ' in give -800 + 1,100 = 300.
                dtsRetrieve = gf_ExecuteDataset(strQuery)
                With dtsRetrieve
                    If .Tables.Count > 0 Then
                        Dim dtbRetrieve As DataTable
                        dtbRetrieve = .Tables(0)
                        If dtbRetrieve.Rows.Count > 0 Then
                            dTotalTransferredToAmt += IsDBNumberNull(dtbRetrieve.Rows(0)("CVAmt"))
                        End If
                        dtbRetrieve = Nothing
                    End If
                End With

                'Deducts the disposal amount of the Disposal Main and Detail tables
                strQuery = "SELECT ISNULL(SUM(ISNULL(Cost,0)) * -1,0) AS Cost " & _
                           "FROM Trx_AR_Disposal_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Disposal_Detail B WITH (NOLOCK) ON " & _
                           "     A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code " & _
                           "     INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON A.Fin_AR_CAItem_Code = C.Fin_AR_CAItem_Code " & _
                           "WHERE FiscalYear = '" & gCurrentYear & "' AND " & _
                           "      A.CompanyID = '" & gCompanyID & "' AND " & _
                           "      C.Fin_AR_Item_Code = '" & sFin_To_AR_Item_Code & "' AND DataType = 'QUALIFYING'"
                ' Disposal cost also arrives negated, so dTotalDisposalAmt is zero or negative
                ' whenever the stored costs are positive.
                dtsRetrieve = gf_ExecuteDataset(strQuery)
                With dtsRetrieve
                    If .Tables.Count > 0 Then
                        Dim dtbRetrieve As DataTable
                        dtbRetrieve = .Tables(0)
                        If dtbRetrieve.Rows.Count > 0 Then
                            dTotalDisposalAmt += IsDBNumberNull(dtbRetrieve.Rows(0)("Cost"))
                        End If
                        dtbRetrieve = Nothing
                    End If
                End With
            End If
            ' For asset item transfers the same three current-year sums use the transfer's own
            ' From/To asset item columns, with no CA item join.
            If sFromTypeOFFinance = "FINTYPE3" And sToTypeOFFinance = "FINTYPE3" Then
                'Gets the Transfer From (Negative) Amount of the current year
                strQuery = "SELECT ISNULL(SUM(ISNULL(CVAmt,0)) * -1,0) AS CVAmt " & _
                           "FROM Trx_AR_Transfer_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                           "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                           "WHERE FiscalYear = '" & gCurrentYear & "' AND " & _
                           "      CompanyID = '" & gCompanyID & "' AND " & _
                           "      Fin_From_AR_Item_Code = '" & sFin_To_AR_Item_Code & "' AND DataType = 'QUALIFYING'"
                ' Transfers whose From asset item is the To item are summed and negated.
                dtsRetrieve = gf_ExecuteDataset(strQuery)
                With dtsRetrieve
                    If .Tables.Count > 0 Then
                        Dim dtbRetrieve As DataTable
                        dtbRetrieve = .Tables(0)
                        If dtbRetrieve.Rows.Count > 0 Then
                            dTotalTransferredToAmt += IsDBNumberNull(dtbRetrieve.Rows(0)("CVAmt"))
                        End If
                        dtbRetrieve = Nothing
                    End If
                End With

                'Gets the Transfer To Amount of the current year
                strQuery = "SELECT ISNULL(SUM(ISNULL(CVAmt,0)),0) AS CVAmt " & _
                           "FROM Trx_AR_Transfer_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                           "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                           "WHERE FiscalYear = '" & gCurrentYear & "' AND " & _
                           "      CompanyID = '" & gCompanyID & "' AND " & _
                           "      Fin_To_AR_Item_Code = '" & sFin_To_AR_Item_Code & "' AND DataType = 'QUALIFYING'"
                ' Transfers arriving at the To item are added with a positive sign.
                dtsRetrieve = gf_ExecuteDataset(strQuery)
                With dtsRetrieve
                    If .Tables.Count > 0 Then
                        Dim dtbRetrieve As DataTable
                        dtbRetrieve = .Tables(0)
                        If dtbRetrieve.Rows.Count > 0 Then
                            dTotalTransferredToAmt += IsDBNumberNull(dtbRetrieve.Rows(0)("CVAmt"))
                        End If
                        dtbRetrieve = Nothing
                    End If
                End With

                'Deducts the disposal amount of the Disposal Main and Detail tables
                strQuery = "SELECT ISNULL(SUM(ISNULL(Cost,0)) * -1,0) AS Cost " & _
                           "FROM Trx_AR_Disposal_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Disposal_Detail B WITH (NOLOCK) ON " & _
                           "     A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code " & _
                           "WHERE FiscalYear = '" & gCurrentYear & "' AND " & _
                           "      CompanyID = '" & gCompanyID & "' AND " & _
                           "      Fin_AR_Item_Code = '" & sFin_To_AR_Item_Code & "' AND DataType = 'QUALIFYING'"
                ' Disposals are filtered directly on the disposal tables' Fin_AR_Item_Code and
                ' negated.
                dtsRetrieve = gf_ExecuteDataset(strQuery)
                With dtsRetrieve
                    If .Tables.Count > 0 Then
                        Dim dtbRetrieve As DataTable
                        dtbRetrieve = .Tables(0)
                        If dtbRetrieve.Rows.Count > 0 Then
                            dTotalDisposalAmt += IsDBNumberNull(dtbRetrieve.Rows(0)("Cost"))
                        End If
                        dtbRetrieve = Nothing
                    End If
                End With
            End If

            '***** Asset Item Qualifying Transactions*****
            'Gets the HistoricAdjustment, Addition and AdjImpairment for the closing period of the previous year.
            strQuery = "SELECT ISNULL(SUM(ISNULL(HistoricalAdjustment,0)),0) + " & _
                       "       ISNULL(SUM(ISNULL(Addition,0)),0) + " & _
                       "ISNULL(SUM(ISNULL(AdjImpairment,0)),0) AS QualifyingAmount " & _
                       "FROM Trx_AR_Entry_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Entry_Detail B WITH (NOLOCK) ON " & _
                       "     A.Fin_AR_Entry_Code = B.Fin_AR_Entry_Code " & _
                       "WHERE FiscalYear = '" & strPreviousYear & "' AND CAST(FiscalMonth AS int) = '99' AND " & _
                       "      CompanyID = '" & gCompanyID & "'" & _
                       " AND Fin_AR_Item_Code = '" & sFin_To_AR_Item_Code & "' AND " & _
                       "      DataType ='QUALIFYING' AND CodeType='CSR'"

            ' For the previous year's closing period '99', this takes CSR-type qualifying entries
            ' of the To item. HistoricalAdjustment, Addition and AdjImpairment are each summed and
            ' ISNULL-wrapped separately, so a column with no values adds 0 instead of nulling the
            ' whole expression. For example, 4,000 + 600 + (-100) gives 4,500 added to
            ' dTotalTransferredFromAmt.
            dtsRetrieve = gf_ExecuteDataset(strQuery)

            With dtsRetrieve
                If .Tables.Count > 0 Then
                    Dim dtbRetrieve As DataTable
                    dtbRetrieve = .Tables(0)
                    If dtbRetrieve.Rows.Count > 0 Then
                        dTotalTransferredFromAmt += IsDBNumberNull(dtbRetrieve.Rows(0)("QualifyingAmount"))
                    End If
                    dtbRetrieve = Nothing
                End If
            End With

            'Gets the HistoricAdjustment, Addition and AdjImpairment (For Current Year Only) 
            strQuery = "SELECT ISNULL(SUM(ISNULL(HistoricalAdjustment,0)),0) + " & _
                       "       ISNULL(SUM(ISNULL(Addition,0)),0) + " & _
                       "ISNULL(SUM(ISNULL(AdjImpairment,0)),0) AS QualifyingAmount " & _
                       "FROM Trx_AR_Entry_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Entry_Detail B WITH (NOLOCK) ON " & _
                       "     A.Fin_AR_Entry_Code = B.Fin_AR_Entry_Code " & _
                       "WHERE FiscalYear = '" & gCurrentYear & "' AND " & _
                       "      CAST(FiscalMonth AS int) = '" & retrieveMaxPeriod("") & "' AND " & _
                       "      CompanyID = '" & gCompanyID & "'" & _
                       " AND Fin_AR_Item_Code = '" & sFin_To_AR_Item_Code & "' AND " & _
                       "      DataType ='QUALIFYING' AND CodeType='CSR'"

            ' The same three-column sum for the current year, limited to the numeric month that
            ' retrieveMaxPeriod("") returns.
            dtsRetrieve = gf_ExecuteDataset(strQuery)

            With dtsRetrieve
                If .Tables.Count > 0 Then
                    Dim dtbRetrieve As DataTable
                    dtbRetrieve = .Tables(0)
                    If dtbRetrieve.Rows.Count > 0 Then
                        dTotalTransferredFromAmt += IsDBNumberNull(dtbRetrieve.Rows(0)("QualifyingAmount"))
                    End If
                    dtbRetrieve = Nothing
                End If
            End With

            'Gets the AP Amount for previous year
            strQuery = "SELECT ISNULL(SUM(ISNULL(PrincipleAmt,0)),0) AS PrincipleAmt " & _
                       "FROM Trx_AR_HPEntry_Main A WITH (NOLOCK) INNER JOIN Trx_AR_HPEntry_Detail B WITH (NOLOCK) ON " & _
                       "     A.Fin_AR_HPEntry_Code = B.Fin_AR_HPEntry_Code " & _
                       "     INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON A.Fin_AR_CAItem_Code = C.Fin_AR_CAItem_Code " & _
                       "WHERE FiscalYear = '" & strPreviousYear & "' AND CAST(FiscalMonth AS int) ='99' AND A.CompanyID = '" & gCompanyID & "' AND " & _
                       "      Fin_AR_Item_Code = '" & sFin_To_AR_Item_Code & "' AND DataType = 'QUALIFYING'"

            ' The previous year's closing-period HP principal for CA items of the To asset item,
            ' added to the same total.
            dtsRetrieve = gf_ExecuteDataset(strQuery)

            With dtsRetrieve
                If .Tables.Count > 0 Then
                    Dim dtbRetrieve As DataTable
                    dtbRetrieve = .Tables(0)
                    If dtbRetrieve.Rows.Count > 0 Then
                        dTotalTransferredFromAmt += IsDBNumberNull(dtbRetrieve.Rows(0)("PrincipleAmt"))
                    End If
                    dtbRetrieve = Nothing
                End If
            End With

            ' For CA transfers, this repeats the outgoing (negated), incoming and disposal
            ' (negated) sums for the previous year's closing period '99'. All three go into
            ' dTotalTransferredFromAmt.
            If sFromTypeOFFinance = "FINTYPE2" And sToTypeOFFinance = "FINTYPE2" Then
                'Gets the Transfer From (Negative) Amount of the previous year
                strQuery = "SELECT ISNULL(SUM(ISNULL(CVAmt,0)) * -1,0) AS CVAmt " & _
                           "FROM Trx_AR_Transfer_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                           "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                           "     INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON A.Fin_From_AR_CAItem_Code = C.Fin_AR_CAItem_Code " & _
                           "WHERE FiscalYear = '" & strPreviousYear & "' AND CAST(FiscalMonth AS int) ='99' AND " & _
                           "      A.CompanyID = '" & gCompanyID & "' AND " & _
                           "Fin_AR_Item_Code = '" & sFin_To_AR_Item_Code & "' AND " & _
                           "      DataType = 'QUALIFYING'"
                dtsRetrieve = gf_ExecuteDataset(strQuery)
                With dtsRetrieve
                    If .Tables.Count > 0 Then
                        Dim dtbRetrieve As DataTable
                        dtbRetrieve = .Tables(0)
                        If dtbRetrieve.Rows.Count > 0 Then
                            dTotalTransferredFromAmt += IsDBNumberNull(dtbRetrieve.Rows(0)("CVAmt"))
                        End If
                        dtbRetrieve = Nothing
                    End If
                End With

                'Gets the Transfer To Amount of the previous year
                strQuery = "SELECT ISNULL(SUM(ISNULL(CVAmt,0)),0) AS CVAmt " & _
                           "FROM Trx_AR_Transfer_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                           "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                           "     INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON A.Fin_To_AR_CAItem_Code = C.Fin_AR_CAItem_Code " & _
                           "WHERE FiscalYear = '" & strPreviousYear & "' AND CAST(FiscalMonth AS int) ='99' AND " & _
                           "      A.CompanyID = '" & gCompanyID & "' AND " & _
                           "Fin_AR_Item_Code = '" & sFin_To_AR_Item_Code & "' AND " & _
                           "      DataType = 'QUALIFYING'"
                dtsRetrieve = gf_ExecuteDataset(strQuery)
                With dtsRetrieve
                    If .Tables.Count > 0 Then
                        Dim dtbRetrieve As DataTable
                        dtbRetrieve = .Tables(0)
                        If dtbRetrieve.Rows.Count > 0 Then
                            dTotalTransferredFromAmt += IsDBNumberNull(dtbRetrieve.Rows(0)("CVAmt"))
                        End If
                        dtbRetrieve = Nothing
                    End If
                End With

                'Deducts the disposal amount of the Disposal Main and Detail tables
                strQuery = "SELECT ISNULL(SUM(ISNULL(Cost,0)) * -1,0) AS Cost " & _
                           "FROM Trx_AR_Disposal_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Disposal_Detail B WITH (NOLOCK) ON " & _
                           "     A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code " & _
                           "     INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON A.Fin_AR_CAItem_Code = C.Fin_AR_CAItem_Code " & _
                           "WHERE FiscalYear = '" & strPreviousYear & "' AND CAST(FiscalMonth AS int) ='99' AND " & _
                           "      A.CompanyID = '" & gCompanyID & "' AND C.Fin_AR_Item_Code = '" & sFin_To_AR_Item_Code & "' AND " & _
                           "      DataType = 'QUALIFYING'"
                dtsRetrieve = gf_ExecuteDataset(strQuery)
                With dtsRetrieve
                    If .Tables.Count > 0 Then
                        Dim dtbRetrieve As DataTable
                        dtbRetrieve = .Tables(0)
                        If dtbRetrieve.Rows.Count > 0 Then
                            dTotalTransferredFromAmt += IsDBNumberNull(dtbRetrieve.Rows(0)("Cost"))
                        End If
                        dtbRetrieve = Nothing
                    End If
                End With
            End If

            ' The asset item counterpart of the previous-year closing-period sums. It uses the
            ' transfer's asset item columns and the disposal tables' Fin_AR_Item_Code.
            If sFromTypeOFFinance = "FINTYPE3" And sToTypeOFFinance = "FINTYPE3" Then
                strQuery = "SELECT ISNULL(SUM(ISNULL(CVAmt,0)) * -1,0) AS CVAmt " & _
                           "FROM Trx_AR_Transfer_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                           "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                           "WHERE FiscalYear = '" & strPreviousYear & "' AND CAST(FiscalMonth AS int) ='99' AND " & _
                           "CompanyID = '" & gCompanyID & "' AND " & _
                           "      Fin_From_AR_Item_Code = '" & sFin_To_AR_Item_Code & "' AND " & _
                           "DataType = 'QUALIFYING'"
                dtsRetrieve = gf_ExecuteDataset(strQuery)
                With dtsRetrieve
                    If .Tables.Count > 0 Then
                        Dim dtbRetrieve As DataTable
                        dtbRetrieve = .Tables(0)
                        If dtbRetrieve.Rows.Count > 0 Then
                            dTotalTransferredFromAmt += IsDBNumberNull(dtbRetrieve.Rows(0)("CVAmt"))
                        End If
                        dtbRetrieve = Nothing
                    End If
                End With

                strQuery = "SELECT ISNULL(SUM(ISNULL(CVAmt,0)),0) AS CVAmt " & _
                           "FROM Trx_AR_Transfer_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                           "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                           "WHERE FiscalYear = '" & strPreviousYear & "' AND CAST(FiscalMonth AS int) ='99' AND " & _
                           "CompanyID = '" & gCompanyID & "' AND " & _
                           "      Fin_To_AR_Item_Code = '" & sFin_To_AR_Item_Code & "' AND " & _
                           "DataType = 'QUALIFYING'"
                dtsRetrieve = gf_ExecuteDataset(strQuery)
                With dtsRetrieve
                    If .Tables.Count > 0 Then
                        Dim dtbRetrieve As DataTable
                        dtbRetrieve = .Tables(0)
                        If dtbRetrieve.Rows.Count > 0 Then
                            dTotalTransferredFromAmt += IsDBNumberNull(dtbRetrieve.Rows(0)("CVAmt"))
                        End If
                        dtbRetrieve = Nothing
                    End If
                End With

                'Deducts the disposal amount of the Disposal Main and Detail tables
                strQuery = "SELECT ISNULL(SUM(ISNULL(Cost,0)) * -1,0) AS Cost " & _
                           "FROM Trx_AR_Disposal_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Disposal_Detail B WITH (NOLOCK) ON " & _
                           "     A.Fin_AR_Disposal_Code = B.Fin_AR_Disposal_Code " & _
                           "WHERE FiscalYear = '" & strPreviousYear & "' AND CAST(FiscalMonth AS int) ='99' AND " & _
                           "CompanyID = '" & gCompanyID & "' AND " & _
                           "      Fin_AR_Item_Code = '" & sFin_To_AR_Item_Code & "' AND " & _
                           "DataType = 'QUALIFYING'"
                dtsRetrieve = gf_ExecuteDataset(strQuery)
                With dtsRetrieve
                    If .Tables.Count > 0 Then
                        Dim dtbRetrieve As DataTable
                        dtbRetrieve = .Tables(0)
                        If dtbRetrieve.Rows.Count > 0 Then
                            dTotalTransferredFromAmt += IsDBNumberNull(dtbRetrieve.Rows(0)("Cost"))
                        End If
                        dtbRetrieve = Nothing
                    End If
                End With
            End If

            ' Outgoing transfers and disposals already arrive negative, so they are added.
            ' dTotalExpiredAmt, the amount already transferred between the same pair this period,
            ' is subtracted. For example, 1,000 + (-200) + 300 + 5,000 - 400 = 5,700.
            dTotalCarryForward = dTotalImpairmentAmt + dTotalDisposalAmt + dTotalTransferredToAmt + _
                                 dTotalTransferredFromAmt - dTotalExpiredAmt
        Catch ex As Exception
            ' Errors are reported and not rethrown, so gf_Validate goes on with the total as last
            ' assigned.
            gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' Computes the caps for CA expenditure and residual. It takes the amounts brought forward for
    ''' the From CA item from a stored procedure and subtracts the negated sums of transfers already
    ''' saved between the same CA pair in the same period. Both outputs are reset to 0 first, and
    ''' any exception is rethrown to gf_Validate.
    ''' </summary>
    Private Sub ps_RetrieveValidatedCAAmt(ByRef sFin_From_AR_CAItem_Code As String, _
                                          ByRef sFin_To_AR_CAItem_Code As String, _
                                          ByRef sFiscalMonth As String, _
                                          ByRef dTotalExpenditureCarryForward As Double, _
                                          ByRef dTotalResidualCarryForward As Double)
        Try
            Dim dtsRetrieve As New DataSet
            Dim dTransferredFromExpenditureCarryForward As Double = 0
            Dim dTransferredFromSalvageCarryForward As Double = 0
            Dim dTransferredToExpenditureCarryForward As Double = 0
            Dim dTransferredToSalvageCarryForward As Double = 0
            Dim strQuery As String
            Dim sprmCompanyID As SqlClient.SqlParameter
            Dim sprmSalvageBF As SqlClient.SqlParameter
            Dim sprmYear As SqlClient.SqlParameter
            Dim sprmExpenditureBF As SqlClient.SqlParameter
            Dim sprmItemCode As SqlClient.SqlParameter
            Dim strStoredProcedureStatement As String
            Dim sprmTransactionType As SqlClient.SqlParameter

            ' Zeroed so that an early exception cannot leave the caller's values in place.
            dTotalExpenditureCarryForward = 0
            dTotalResidualCarryForward = 0

            '****Transferred From Qualifying Expenditure and Residual*****
            'Gets the Transfer From Amounts of the current year for the selected period
            strQuery = "SELECT ISNULL(SUM(ISNULL(CVAmt,0)) * -1,0) AS CVAmt, " & _
                              "ISNULL(SUM(ISNULL(ResidualAmt,0)) * -1,0) AS ResidualAmt " & _
                       "FROM Trx_AR_Transfer_Main A WITH (NOLOCK) INNER JOIN Trx_AR_Transfer_Detail B WITH (NOLOCK) ON " & _
                       "     A.Fin_AR_Trsf_Code = B.Fin_AR_Trsf_Code " & _
                       "WHERE FiscalYear = '" & gCurrentYear & "' AND CAST(FiscalMonth AS int) = '" & _
                             sFiscalMonth & "' AND " & _
                       "      CompanyID = '" & gCompanyID & "' AND Fin_From_AR_CAItem_Code = '" & sFin_From_AR_CAItem_Code & "' AND " & _
                       "      Fin_To_AR_CAItem_Code = '" & sFin_To_AR_CAItem_Code & "' AND DataType = 'QUALIFYING'"
            ' Both sums are negated in SQL. Earlier transfers of 2,000 CVAmt and 150 residual
            ' therefore become -2,000 and -150 in the two variables below.
            dtsRetrieve = gf_ExecuteDataset(strQuery)
            With dtsRetrieve
                If .Tables.Count > 0 Then
                    Dim dtbRetrieve As DataTable
                    dtbRetrieve = .Tables(0)
                    If dtbRetrieve.Rows.Count > 0 Then
                        dTransferredFromExpenditureCarryForward += IsDBNumberNull(dtbRetrieve.Rows(0)("CVAmt"))
                        dTransferredFromSalvageCarryForward += IsDBNumberNull(dtbRetrieve.Rows(0)("ResidualAmt"))
                    End If
                    dtbRetrieve = Nothing
                End If
            End With

            'Retrieve Validated Carry Forward Expenditure and Salvage Amount from Temporary Table
            'sp_Finproc_Trx_AR_Transfer_ValidatedRetrieved:To get Carry Forward Salvage And Expenditure from Temporary Table
            '(To retrieve carry forward when the Value of Asset Item field in asset register table is "Not Exclude" [i.e. Include/Carry Forward])
            strStoredProcedureStatement = "Finproc_Trx_AR_Transfer_ValidatedRetrieve"
            ' @sResBF and @sQlyBF are output parameters that receive the residual and qualifying
            ' expenditure brought forward. The item parameter is given the From CA code, so these
            ' amounts belong to the source CA item. The company, year and year type come from the
            ' global settings.
            sprmCompanyID = New SqlClient.SqlParameter("@sCompanyID", SqlDbType.NVarChar, 20)
            sprmYear = New SqlClient.SqlParameter("@sYear", SqlDbType.NVarChar, 20)
            sprmItemCode = New SqlClient.SqlParameter("@Fin_AR_CAItem_Code", SqlDbType.Int)
            sprmTransactionType = New SqlClient.SqlParameter("@sTransactionType", SqlDbType.NVarChar, 20)
            sprmSalvageBF = New SqlClient.SqlParameter("@sResBF", SqlDbType.Float)
            sprmExpenditureBF = New SqlClient.SqlParameter("@sQlyBF ", SqlDbType.Float)

            sprmCompanyID.Value = gCompanyID
            sprmYear.Value = gCurrentYear
            sprmItemCode.Value = sFin_From_AR_CAItem_Code
            sprmTransactionType.Value = gTransactionYearType
            sprmSalvageBF.Direction = ParameterDirection.Output
            sprmExpenditureBF.Direction = ParameterDirection.Output

            gf_ExecuteStoredProcedure((CommandType.StoredProcedure), strStoredProcedureStatement, sprmCompanyID, sprmYear, sprmItemCode, sprmTransactionType, sprmSalvageBF, sprmExpenditureBF)

            ' CDbl on a DBNull output would throw InvalidCastException, which the Catch passes up
            ' unchanged.
            dTransferredToExpenditureCarryForward = CDbl(sprmExpenditureBF.Value)
            dTransferredToSalvageCarryForward = CDbl(sprmSalvageBF.Value)

            ' Subtracting the negated sums adds them back. For example, 10,000 brought forward
            ' minus -2,000 gives 12,000, and a residual of 500 minus -150 gives 650.
            dTotalExpenditureCarryForward = dTransferredToExpenditureCarryForward - dTransferredFromExpenditureCarryForward
            dTotalResidualCarryForward = dTransferredToSalvageCarryForward - dTransferredFromSalvageCarryForward
        Catch ex As Exception
            ' Rethrown so that gf_Validate's Catch handles the failure and returns False.
            Throw
        End Try
    End Sub

    'Used to delete a record from the db tables.
    Public Overloads Function gf_DeleteRecord(ByRef sFinCode As String, ByRef bAll As Boolean, ByRef sFormName As String) As Boolean
        ' Deletes a transfer in one of two modes. With bAll True the method owns a transaction: it
        ' deletes the detail rows, reads the record for the audit entry, writes the audit entry,
        ' deletes the main row and commits. With bAll False only the detail rows are deleted,
        ' inside whatever transaction the caller opened. gf_SaveRecord uses this second mode to
        ' clear old detail rows before rewriting them.
        Dim sprmFinCode As System.Data.SqlClient.SqlParameter
        Dim strAssetItemCode As String = ""
        Dim strAssetTypeCode As String = ""
        Dim strFromCode As String = ""
        Dim strFromDescription As String = ""
        Dim strToCode As String = ""
        Dim strToDescription As String = ""
        Dim strFromTypeOFFinancingDesc As String = ""
        Dim strToTypeOFFinancingDesc As String = ""
        Dim strStoredProcedureStatement As String

        Try
            ' An empty code exits with the default return value False and changes nothing.
            If sFinCode = "" Then Exit Function
            If bAll = True Then
                gf_BeginTrans()
            End If

            ' The same code parameter object is passed to both delete procedures.
            sprmFinCode = New System.Data.SqlClient.SqlParameter("@Fin_AR_Trsf_Code", SqlDbType.Int)
            sprmFinCode.Value = sFinCode

            'sp_Trx_AR_Transfer_DetailDelete : To delete selected data from the Trx_AR_Transfer_Detail table
            strStoredProcedureStatement = "Finproc_Trx_AR_Transfer_DetailDelete"
            ' Detail rows are deleted first, before the main row they belong to.
            gf_ExecuteStoredProcedure(True, CommandType.StoredProcedure, _
                                      strStoredProcedureStatement, sprmFinCode)

            If bAll = True Then

                ' gf_RetrieveExistingCode fills its outputs by position. The record's fiscal year
                ' and month land in strAssetItemCode and strAssetTypeCode, which the audit call
                ' passes in its eleventh and twelfth arguments. It runs while the main row still
                ' exists, and any exception it throws triggers the rollback in the Catch.
                gf_RetrieveExistingCode(sFinCode, strAssetItemCode, strAssetTypeCode, strFromCode, strFromDescription, strToCode, strToDescription, strFromTypeOFFinancingDesc, strToTypeOFFinancingDesc)
                
                'Audit Log
                If gf_AuditTrialInsert(sFormName, _
                                       strFromTypeOFFinancingDesc, _
                                       strToTypeOFFinancingDesc, "", "", "", strFromCode, _
                                       strFromDescription, strToCode, strToDescription, _
                                       strAssetItemCode, strAssetTypeCode, "", "Delete", True) = False Then
                    ' A failed audit write rolls back the transaction, which also undoes the
                    ' detail delete above.
                    gf_DeleteRecord = False
                    gf_RollbackTrans()
                    Exit Function
                End If

                'sp_Trx_AR_Transfer_MainDelete : To delete selected data from the Trx_AR_Transfer_Main table
                strStoredProcedureStatement = "Finproc_Trx_AR_Transfer_MainDelete"
                ' The main row is deleted only after the detail delete and the audit entry have
                ' succeeded.
                gf_ExecuteStoredProcedure(True, CommandType.StoredProcedure, _
                                          strStoredProcedureStatement, sprmFinCode)
            End If

            ' Commits only in the mode that began the transaction. With bAll False the caller
            ' decides whether to commit or roll back.
            If bAll = True Then gf_CommitTrans()
            gf_DeleteRecord = True
        Catch ex As Exception
            ' Rolls back only the transaction this call began. In the other mode the False result
            ' tells gf_SaveRecord to roll back its own transaction.
            If bAll = True Then gf_RollbackTrans()
            gclsError.gf_ErrorHandler(ex, True)
            gf_DeleteRecord = False
        End Try
    End Function

    'Used to insert/update a record from/into the db tables.
    Public Overloads Function gf_SaveRecord(ByRef sFinCode As String, _
                                  ByRef cboPeriod As FMerge_LookUp, _
                                  ByRef cboFromAssetItem As FMerge_LookUp, _
                                  ByRef cboToAssetItem As FMerge_LookUp, _
                                  ByRef cboFromCAItem As FMerge_LookUp, _
                                  ByRef cboToCAItem As FMerge_LookUp, _
                                  ByRef txtRemarks As FMerge_TextBox, _
                                  ByRef txtCVQualifying As FMerge_NumberBox, _
                                  ByRef txtCVNonQualifying As FMerge_NumberBox, _
                                  ByRef txtADQualifying As FMerge_NumberBox, _
                                  ByRef txtADNonQualifying As FMerge_NumberBox, _
                                  ByRef sFromTypeOFFinance As String, _
                                  ByRef sToTypeOFFinance As String, _
                                  ByRef txtResidual As FMerge_NumberBox, _
                                  ByRef txtFromTypeFinance As FMerge_TextBox, _
                                  ByRef txtToTypeFinance As FMerge_TextBox, _
                                  ByRef sFormName As String) As Boolean
        ' Inserts or updates a transfer inside one transaction; an empty sFinCode means insert.
        ' For an update, the old detail rows are deleted first through gf_DeleteRecord in its
        ' non-transactional mode. Then an audit entry is written, the main procedure runs and
        ' pf_SaveDetail adds two detail rows. A False result or an exception at any step rolls
        ' everything back.
        Dim sprmCompanyID As SqlClient.SqlParameter
        Dim sprmFinCode As SqlClient.SqlParameter
        Dim sprmFromCAItemCode As SqlClient.SqlParameter
        Dim sprmFromAssetItemCode As SqlClient.SqlParameter
        Dim sprmToCAItemCode As SqlClient.SqlParameter
        Dim sprmToAssetItemCode As SqlClient.SqlParameter
        Dim sprmFiscalMonth As SqlClient.SqlParameter
        Dim sprmFiscalYear As SqlClient.SqlParameter
        Dim sprmRemarks As SqlClient.SqlParameter
        Dim strAuditAction As String
        Dim strStoredProcedureStatement As String
        Dim strFromCodeAfterSave As String
        Dim strFromDescriptionAfterSave As String
        Dim strToCodeAfterSave As String
        Dim strToDescriptionAfterSave As String

        Try
            strAuditAction = ""
            strFromCodeAfterSave = ""
            strFromDescriptionAfterSave = ""
            strToCodeAfterSave = ""
            strToDescriptionAfterSave = ""


            ' All parameters are created up front. For an update the code parameter is replaced
            ' further down.
            sprmCompanyID = New SqlClient.SqlParameter("@CompanyID", SqlDbType.Int)
            sprmFiscalYear = New SqlClient.SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            sprmFiscalMonth = New SqlClient.SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            sprmFromAssetItemCode = New SqlClient.SqlParameter("@Fin_From_AR_Item_Code", SqlDbType.Int)
            sprmToAssetItemCode = New SqlClient.SqlParameter("@Fin_To_AR_Item_Code", SqlDbType.Int)
            sprmFromCAItemCode = New SqlClient.SqlParameter("@Fin_From_AR_CAItem_Code", SqlDbType.Int)
            sprmToCAItemCode = New SqlClient.SqlParameter("@Fin_To_AR_CAItem_Code", SqlDbType.Int)
            sprmRemarks = New SqlClient.SqlParameter("@Remarks", SqlDbType.NVarChar, 500)
            sprmFinCode = New SqlClient.SqlParameter("@Fin_AR_Trx_ReturnCode", SqlDbType.Int)

            ' The transaction begins before the update's detail delete, so that delete is undone
            ' if any later step fails.
            gf_BeginTrans()

            ' An empty code chooses the insert procedure; any other value chooses the update
            ' procedure for that code.
            If sFinCode = "" Then
                'sp_Trx_AR_Transfer_MainInsert : To insert data into the Trx_AR_Transfer_Main table
                strStoredProcedureStatement = "Finproc_Trx_AR_Transfer_MainInsert"
                sprmFinCode.Direction = ParameterDirection.Output

                sprmFinCode.Value = ""
                sprmFinCode.Value = 0
                ' For Audit Log
                strAuditAction = "Insert"

            Else
                'sp_Trx_AR_Transfer_MainUpdate : To update data in the Trx_AR_Transfer_Main table
                strStoredProcedureStatement = "Finproc_Trx_AR_Transfer_MainUpdate"
                ' For an update, the output parameter is replaced by an input parameter
                ' @Fin_AR_Trsf_Code holding the existing code. That same value later becomes the
                ' key of the detail rows.
                sprmFinCode = New System.Data.SqlClient.SqlParameter("@Fin_AR_Trsf_Code", SqlDbType.Int)
                sprmFinCode.Value = sFinCode
                ' To delete the details from Trx_AR_Transfer_Detail table before updating the main table
                If gf_DeleteRecord(sFinCode, False, sFormName) = False Then
                    ' The nested delete ran with bAll False, so it neither committed nor rolled
                    ' back. Rolling back here ends the transaction this method began.
                    gf_RollbackTrans()
                    Exit Function
                End If

                ' For Audit Log
                strAuditAction = "Update"
            End If

            sprmCompanyID.Value = gCompanyID
            sprmFiscalYear.Value = gCurrentYear
            ' The stored month is the period lookup's FiscalMonth column, not its display text.
            sprmFiscalMonth.Value = cboPeriod.Text("FiscalMonth")

            ' CA transfers store 0 in both asset item columns, and other transfers store 0 in both
            ' CA columns. In the summary and retrieve queries this 0 keeps the unused pair from
            ' joining to an item, as long as no master row has code 0. The audit entry uses the CA
            ' lookups' Code column and display text.
            If sFromTypeOFFinance = "FINTYPE2" And sToTypeOFFinance = "FINTYPE2" Then
                sprmFromAssetItemCode.Value = 0
                sprmToAssetItemCode.Value = 0
                sprmFromCAItemCode.Value = cboFromCAItem.Text("Fin_AR_CAItem_Code")
                sprmToCAItemCode.Value = cboToCAItem.Text("Fin_AR_CAItem_Code")

                ' For Audit Log
                strFromCodeAfterSave = cboFromCAItem.Text("Code")
                strFromDescriptionAfterSave = cboFromCAItem.Text
                strToCodeAfterSave = cboToCAItem.Text("Code")
                strToDescriptionAfterSave = cboToCAItem.Text
            Else
                ' Every combination other than FINTYPE2 on both sides is saved as an asset item
                ' transfer, keyed by the asset item lookups' Fin_AR_Item_Code.
                sprmFromAssetItemCode.Value = cboFromAssetItem.Text("Fin_AR_Item_Code")
                sprmToAssetItemCode.Value = cboToAssetItem.Text("Fin_AR_Item_Code")
                sprmFromCAItemCode.Value = 0
                sprmToCAItemCode.Value = 0
                ' For Audit Log
                strFromCodeAfterSave = cboFromAssetItem.Text("Code")
                strFromDescriptionAfterSave = cboFromAssetItem.Text
                strToCodeAfterSave = cboToAssetItem.Text("Code")
                strToDescriptionAfterSave = cboToAssetItem.Text
            End If

            sprmRemarks.Value = IsDBStrNull(txtRemarks.Text)

            ' For Audit Log     
            If gf_AuditTrialInsert(sFormName, _
                                   txtFromTypeFinance.Text, _
                                   txtToTypeFinance.Text, "", "", "", strFromCodeAfterSave, _
                                   strFromDescriptionAfterSave, strToCodeAfterSave, strToDescriptionAfterSave, _
                                   gCurrentYear, sprmFiscalMonth.Value, "", strAuditAction, True) = False Then
                ' The audit row is written before the main procedure. A False result rolls back,
                ' and on an update this also restores the detail rows deleted earlier.
                gf_SaveRecord = False
                gf_RollbackTrans()
                Exit Function
            End If

            'Insert into Trx_AR_Transfer_Main the data selected from the data grid view
            gf_ExecuteStoredProcedure(True, CommandType.StoredProcedure, strStoredProcedureStatement, _
                                      sprmCompanyID, sprmFiscalYear, sprmFiscalMonth, _
                                      sprmFromAssetItemCode, sprmToAssetItemCode, sprmFromCAItemCode, _
                                      sprmToCAItemCode, sprmRemarks, sprmFinCode)

            'Insert into Trx_AR_Transfer_Detail the data selected based on Fin_AR_Trsf_Code from Trx_AR_Transfer_Main
            If pf_SaveDetail(sprmFinCode.Value, txtCVQualifying, txtCVNonQualifying, _
                             txtADQualifying, txtADNonQualifying, sFromTypeOFFinance, sToTypeOFFinance, txtResidual) = False Then
                ' A failed detail insert rolls back the main write and the audit entry made in
                ' this transaction.
                gf_SaveRecord = False
                gf_RollbackTrans()
                Exit Function
            End If

            ' The transaction is committed only after the main row and both detail rows have been
            ' written.
            gf_CommitTrans()
            gf_SaveRecord = True
        Catch ex As Exception
            gf_SaveRecord = False
            ' Any exception rolls back the whole transaction before the error is reported, and the
            ' save returns False.
            gf_RollbackTrans()
            gclsError.gf_ErrorHandler(ex, True)
            gf_SaveRecord = False
            Exit Function
        End Try
    End Function

    'Used when inserting/updating a record to insert data into the Trx_AR_Transfer_Detail based on the Fin_AR_Trsf_Code from Trx_AR_Transfer_Main
    Private Function pf_SaveDetail(ByRef sFinCode As String, _
                                   ByRef txtCVQualifying As FMerge_NumberBox, _
                                   ByRef txtCVNonQualifying As FMerge_NumberBox, _
                                   ByRef txtADQualifying As FMerge_NumberBox, _
                                   ByRef txtADNonQualifying As FMerge_NumberBox, _
                                   ByRef sFromTypeOFFinance As String, _
                                   ByRef sToTypeOFFinance As String, _
                                   ByRef txtResidual As FMerge_NumberBox) As Boolean
        ' Writes exactly two detail rows for one transfer code: first a QUALIFYING row with the
        ' qualifying CV and AP amounts, then a NONQUALIFYING row with the non-qualifying amounts.
        ' The five parameter objects are reused on both passes, with their values overwritten each
        ' time. Errors are reported and return False, so gf_SaveRecord can roll back.
        Dim i As Integer
        Dim sprmFinCode As System.Data.SqlClient.SqlParameter
        Dim sprmDataType As System.Data.SqlClient.SqlParameter
        Dim sprmCVAmt As System.Data.SqlClient.SqlParameter
        Dim sprmAPAmt As System.Data.SqlClient.SqlParameter
        Dim sprmResidualAmt As System.Data.SqlClient.SqlParameter
        Dim strStoredProcedureStatement As String
        Try
            pf_SaveDetail = True
            strStoredProcedureStatement = "Finproc_Trx_AR_Transfer_DetailInsert"

            sprmFinCode = New System.Data.SqlClient.SqlParameter("@Fin_AR_Trsf_Code", SqlDbType.Int)
            sprmDataType = New System.Data.SqlClient.SqlParameter("@DataType", SqlDbType.NVarChar, 20)
            sprmCVAmt = New System.Data.SqlClient.SqlParameter("@CVAmt", SqlDbType.Decimal)
            sprmAPAmt = New System.Data.SqlClient.SqlParameter("@APAmt", SqlDbType.Decimal)
            sprmResidualAmt = New System.Data.SqlClient.SqlParameter("@ResidualAmt", SqlDbType.Decimal)

            ' sFinCode comes from the main procedure: the new code after an insert, or the
            ' existing code after an update.
            sprmFinCode.Value = sFinCode

            For i = 1 To 2
                Select Case i
                    Case 1
                        sprmDataType.Value = "QUALIFYING"
                        sprmCVAmt.Value = IsDBNumberNull(txtCVQualifying.Text)
                        sprmAPAmt.Value = IsDBNumberNull(txtADQualifying.Text)
                        ' A residual is kept only for CA transfers; asset item transfers store 0.
                        ' For example, a FINTYPE2 transfer with a residual of 650 writes 650 on
                        ' the QUALIFYING row and 0 on the NONQUALIFYING row.
                        If sFromTypeOFFinance = "FINTYPE2" And sToTypeOFFinance = "FINTYPE2" Then
                            sprmResidualAmt.Value = IsDBNumberNull(txtResidual.Text)
                        Else
                            sprmResidualAmt.Value = 0
                        End If
                    Case 2
                        sprmDataType.Value = "NONQUALIFYING"
                        sprmCVAmt.Value = IsDBNumberNull(txtCVNonQualifying.Text)
                        sprmAPAmt.Value = IsDBNumberNull(txtADNonQualifying.Text)
                        ' Non-qualifying rows never carry a residual amount.
                        sprmResidualAmt.Value = 0
                End Select
                gf_ExecuteStoredProcedure(True, CommandType.StoredProcedure, strStoredProcedureStatement, _
                                          sprmFinCode, sprmDataType, sprmCVAmt, sprmAPAmt, sprmResidualAmt)
            Next
        Catch ex As Exception
            pf_SaveDetail = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    'Used to retrieve the fiscal year, fiscal month, from and to codes and descriptions and type of financing for updating
    'the data to the db table when performing a save operation.
    Private Function gf_RetrieveExistingCode(ByRef sFinCode As String, ByRef sFiscalYear As String, ByRef sFiscalMonth As String, _
                                                ByRef sFromCode As String, ByRef sFromDescription As String, ByRef sToCode As String, _
                                                ByRef sToDescription As String, ByRef sFromTypeFinancingDesc As String, _
                                                ByRef sToTypeFinancingDesc As String) As Boolean

        ' Runs Finproc_Trx_AR_Transfer_Retrieve for one transfer code and copies eight columns
        ' from the first row into the ByRef outputs. If no row comes back, the outputs keep the
        ' caller's values. CStr on a DBNull column throws, and the Catch rethrows, so in
        ' gf_DeleteRecord such a failure aborts the delete and rolls it back.
        Try
            Dim dtsFromAcqDisp As New DataSet
            Dim sprmCompanyID As System.Data.SqlClient.SqlParameter
            Dim sprmFinCode As System.Data.SqlClient.SqlParameter

            sprmCompanyID = New System.Data.SqlClient.SqlParameter("@sCompanyID", SqlDbType.NVarChar, 20)
            sprmFinCode = New System.Data.SqlClient.SqlParameter("@Fin_AR_Trsf_Code", SqlDbType.Int)

            sprmCompanyID.Value = gCompanyID
            sprmFinCode.Value = sFinCode

            'sp_Trx_AR_Transfer_Retrieve : To retrieve existing record in Trx_AR_Transfer_Main table
            dtsFromAcqDisp = gf_ExecuteStoredProcedureDataSet((CommandType.StoredProcedure), "Finproc_Trx_AR_Transfer_Retrieve", sprmCompanyID, sprmFinCode)
            With dtsFromAcqDisp
                If .Tables.Count > 0 Then
                    Dim dtbRetrieve As DataTable
                    dtbRetrieve = .Tables(0)
                    If dtbRetrieve.Rows.Count > 0 Then
                        sFiscalYear = CStr(dtbRetrieve.Rows(0)("FiscalYear"))
                        sFiscalMonth = CStr(dtbRetrieve.Rows(0)("FiscalMonth"))
                        sFromCode = CStr(dtbRetrieve.Rows(0)("FromCode"))
                        sFromDescription = CStr(dtbRetrieve.Rows(0)("FromDescription"))
                        sToCode = CStr(dtbRetrieve.Rows(0)("ToCode"))
                        sToDescription = CStr(dtbRetrieve.Rows(0)("ToDescription"))
                        sFromTypeFinancingDesc = CStr(dtbRetrieve.Rows(0)("FromTypeFinancingDesc"))
                        sToTypeFinancingDesc = CStr(dtbRetrieve.Rows(0)("ToTypeFinancingDesc"))
                    End If
                    dtbRetrieve = Nothing
                End If
            End With
        Catch ex As Exception
            Throw
        End Try
    End Function

    'Used when clicking on an existing record
    Public Overloads Function gf_RetrieveRecord( _
                                        ByRef sFinCode As String, ByRef cboPeriod As FMerge_LookUp, _
                                        ByRef cboFromAssetType As FMerge_LookUp, ByRef cboFromMainCat As FMerge_LookUp, _
                                        ByRef cboFromSubCat As FMerge_LookUp, ByRef cboFromAssetItem As FMerge_LookUp, _
                                        ByRef cboFromCAItem As FMerge_LookUp, ByRef chkFromFilterOption As CheckBox, _
                                        ByRef cboToAssetType As FMerge_LookUp, ByRef cboToMainCat As FMerge_LookUp, _
                                        ByRef cboToSubCat As FMerge_LookUp, _
                                        ByRef cboToAssetItem As FMerge_LookUp, ByRef cboToCAItem As FMerge_LookUp, _
                                        ByRef chkToFilterOption As CheckBox, _
                                        ByRef txtRemarks As FMerge_TextBox, ByRef txtCVQualifying As FMerge_NumberBox, _
                                        ByRef txtCVNonQualifying As FMerge_NumberBox, ByRef txtADQualifying As FMerge_NumberBox, _
                                        ByRef txtADNonQualifying As FMerge_NumberBox, ByRef txtExpenditure As FMerge_NumberBox, _
                                        ByRef txtResidual As FMerge_NumberBox _
                                     ) As Boolean
        ' Loads a saved transfer back onto the form. One query rebuilds the type, category, item
        ' and CA codes for both sides; a second reads the detail rows into the amount boxes. Only
        ' the first main row is used.
        Dim i As Integer
        Try
            Dim dtsRetrieve As New DataSet
            Dim strQuery As String

            ' The first branch covers asset item transfers: each side's categories are reached
            ' through the item's sub category and main category, and the CA codes are output as 0.
            ' The second branch covers CA transfers: the asset items and their categories are
            ' reached through each CA item's Fin_AR_Item_Code.
            strQuery = ";WITH tblTemp(FiscalMonth, Fin_From_AR_AssetType_Code, Fin_From_AR_MainCategory_Code, Fin_From_AR_SubCategory_Code, " & _
                       "Fin_From_AR_Item_Code, Fin_From_AR_CAItem_Code, Fin_To_AR_AssetType_Code, Fin_To_AR_MainCategory_Code, " & _
                       "Fin_To_AR_SubCategory_Code, Fin_To_AR_Item_Code, Fin_To_AR_CAItem_Code, Remarks) AS " & _
                       "    (" & _
                       "        SELECT FiscalMonth, F.Fin_AR_AssetType_Code, F.Fin_AR_MainCategory_Code, D.Fin_AR_SubCategory_Code, " & _
                       "               Fin_From_AR_Item_Code, 0, G.Fin_AR_AssetType_Code, G.Fin_AR_MainCategory_Code, E.Fin_AR_SubCategory_Code, " & _
                       "               Fin_To_AR_Item_Code, 0, Remarks " & _
                       "        FROM Trx_AR_Transfer_Main A WITH (NOLOCK) INNER JOIN M_AR_AssetItem B WITH (NOLOCK) ON " & _
                       "             ISNULL(A.Fin_From_AR_Item_Code, 0) = B.Fin_AR_Item_Code " & _
                       "             INNER JOIN M_AR_AssetItem C WITH (NOLOCK) ON ISNULL(A.Fin_To_AR_Item_Code,0) = C.Fin_AR_Item_Code " & _
                       "             INNER JOIN M_AR_SubCategory D WITH (NOLOCK) ON B.Fin_AR_SubCategory_Code = D.Fin_AR_SubCategory_Code " & _
                       "             INNER JOIN M_AR_SubCategory E WITH (NOLOCK) ON C.Fin_AR_SubCategory_Code = E.Fin_AR_SubCategory_Code " & _
                       "             INNER JOIN M_AR_MainCategory F WITH (NOLOCK) ON D.Fin_AR_MainCategory_Code = F.Fin_AR_MainCategory_Code " & _
                       "             INNER JOIN M_AR_MainCategory G WITH (NOLOCK) ON E.Fin_AR_MainCategory_Code = G.Fin_AR_MainCategory_Code " & _
                       "        WHERE Fin_AR_Trsf_Code = '" & sFinCode & "' " & _
                       "        UNION ALL " & _
                       "        SELECT FiscalMonth, H.Fin_AR_AssetType_Code, H.Fin_AR_MainCategory_Code, F.Fin_AR_SubCategory_Code, " & _
                       "               D.Fin_AR_Item_Code, Fin_From_AR_CAItem_Code, I.Fin_AR_AssetType_Code, I.Fin_AR_MainCategory_Code, " & _
                       "               G.Fin_AR_SubCategory_Code, E.Fin_AR_Item_Code, Fin_To_AR_CAItem_Code, Remarks " & _
                       "        FROM Trx_AR_Transfer_Main A WITH (NOLOCK) INNER JOIN M_AR_CAItem B WITH (NOLOCK) ON " & _
                       "             ISNULL(A.Fin_From_AR_CAItem_Code, 0) = B.Fin_AR_CAItem_Code " & _
                       "             INNER JOIN M_AR_CAItem C WITH (NOLOCK) ON ISNULL(A.Fin_To_AR_CAItem_Code,0) = C.Fin_AR_CAItem_Code " & _
                       "             INNER JOIN M_AR_AssetItem D WITH (NOLOCK) ON B.Fin_AR_Item_Code = D.Fin_AR_Item_Code " & _
                       "             INNER JOIN M_AR_AssetItem E WITH (NOLOCK) ON C.Fin_AR_Item_Code = E.Fin_AR_Item_Code " & _
                       "             INNER JOIN M_AR_SubCategory F WITH (NOLOCK) ON D.Fin_AR_SubCategory_Code = F.Fin_AR_SubCategory_Code " & _
                       "             INNER JOIN M_AR_SubCategory G WITH (NOLOCK) ON E.Fin_AR_SubCategory_Code = G.Fin_AR_SubCategory_Code " & _
                       "             INNER JOIN M_AR_MainCategory H WITH (NOLOCK) ON F.Fin_AR_MainCategory_Code = H.Fin_AR_MainCategory_Code " & _
                       "             INNER JOIN M_AR_MainCategory I WITH (NOLOCK) ON G.Fin_AR_MainCategory_Code = I.Fin_AR_MainCategory_Code " & _
                       "        WHERE Fin_AR_Trsf_Code = '" & sFinCode & "'	" & _
                       "    ) SELECT * FROM tblTemp"

            dtsRetrieve = gf_ExecuteDataset(strQuery)

            With dtsRetrieve
                If .Tables.Count > 0 Then
                    Dim dtbRetrieve As DataTable
                    dtbRetrieve = .Tables(0)
                    If dtbRetrieve.Rows.Count > 0 Then
                        ' Restores the From side top down: type, reload main categories, main
                        ' category, reload sub categories, sub category, reload asset items for
                        ' the filter checkbox, asset item, reload CA items, CA item. Each reload
                        ' uses the parent just selected, so reordering these calls would look for
                        ' a child in the wrong list. For asset item transfers the CA code is 0.
                        cboPeriod.ReturnID(IsDBStrNull(dtbRetrieve.Rows(0)("FiscalMonth")), "FiscalMonth")
                        cboFromAssetType.ReturnID(IsDBStrNull(dtbRetrieve.Rows(0)("Fin_From_AR_AssetType_Code")), "Fin_AR_AssetType_Code")
                        pclsMARAssetRegister.gf_MainCat(cboFromAssetType, cboFromMainCat)
                        cboFromMainCat.ReturnID(IsDBStrNull(dtbRetrieve.Rows(0)("Fin_From_AR_MainCategory_Code")), "Fin_AR_MainCategory_Code")
                        pclsMARAssetRegister.gf_SubCat(cboFromMainCat, cboFromSubCat)
                        cboFromSubCat.ReturnID(IsDBStrNull(dtbRetrieve.Rows(0)("Fin_From_AR_SubCategory_Code")), "Fin_AR_SubCategory_Code")
                        pclsTrxAREntry.gf_AssetItem(cboFromAssetItem, chkFromFilterOption, cboFromSubCat)
                        cboFromAssetItem.ReturnID(IsDBStrNull(dtbRetrieve.Rows(0)("Fin_From_AR_Item_Code")), "Fin_AR_Item_Code")
                        pclsTrxARCAEntry.gf_CAItem(cboFromCAItem, cboFromAssetItem)
                        cboFromCAItem.ReturnID(IsDBStrNull(dtbRetrieve.Rows(0)("Fin_From_AR_CAItem_Code")), "Fin_AR_CAItem_Code")


                        ' The same top-down restore, applied to the To side's lookups.
                        cboToAssetType.ReturnID(IsDBStrNull(dtbRetrieve.Rows(0)("Fin_To_AR_AssetType_Code")), "Fin_AR_AssetType_Code")
                        pclsMARAssetRegister.gf_MainCat(cboToAssetType, cboToMainCat)
                        cboToMainCat.ReturnID(IsDBStrNull(dtbRetrieve.Rows(0)("Fin_To_AR_MainCategory_Code")), "Fin_AR_MainCategory_Code")
                        pclsMARAssetRegister.gf_SubCat(cboToMainCat, cboToSubCat)
                        cboToSubCat.ReturnID(IsDBStrNull(dtbRetrieve.Rows(0)("Fin_To_AR_SubCategory_Code")), "Fin_AR_SubCategory_Code")
                        pclsTrxAREntry.gf_AssetItem(cboToAssetItem, chkToFilterOption, cboToSubCat)
                        cboToAssetItem.ReturnID(IsDBStrNull(dtbRetrieve.Rows(0)("Fin_To_AR_Item_Code")), "Fin_AR_Item_Code")
                        pclsTrxARCAEntry.gf_CAItem(cboToCAItem, cboToAssetItem)
                        cboToCAItem.ReturnID(IsDBStrNull(dtbRetrieve.Rows(0)("Fin_To_AR_CAItem_Code")), "Fin_AR_CAItem_Code")

                        ' Remarks are read from the same first row that supplied the item codes.
                        txtRemarks.Text = IsDBStrNull(dtbRetrieve.Rows(0)("Remarks"))
                    End If
                    dtbRetrieve = Nothing
                End If
            End With

            'sp_Trx_AR_Transfer_DetailRetrieve: To retrieve data from the Trx_AR_Transfer_Detail table based on transaction selected
            'in the main table
            strQuery = "SELECT DataType, CVAmt, APAmt, ResidualAmt FROM Trx_AR_Transfer_Detail WITH (NOLOCK) " & _
                       "WHERE Fin_AR_Trsf_Code = '" & sFinCode & "'"

            ' The first result set is disposed before the variable is pointed at the detail
            ' query's result.
            dtsRetrieve.Dispose()
            dtsRetrieve = gf_ExecuteDataset(strQuery)
            With dtsRetrieve
                If .Tables.Count > 0 Then
                    Dim dtbRetrieve As DataTable
                    dtbRetrieve = .Tables(0)
                    If dtbRetrieve.Rows.Count > 0 Then
                        ' Detail rows are matched by DataType. The QUALIFYING row fills the
                        ' qualifying CV and AP boxes and also the expenditure and residual boxes,
                        ' with expenditure given the same CVAmt. Rows of any other DataType are
                        ' ignored, and boxes without a matching row keep their previous text.
                        For i = 0 To dtbRetrieve.Rows.Count - 1
                            If dtbRetrieve.Rows(i).Item("DataType") = "NONQUALIFYING" Then
                                ' FormatNumber's second argument is the number of digits after the
                                ' decimal point. False converts to 0, so 1234.56 is shown as
                                ' 1,235.
                                txtCVNonQualifying.Text = FormatNumber(IsDBNumberNull(dtbRetrieve.Rows(i).Item("CVAmt")), False)
                                txtADNonQualifying.Text = FormatNumber(IsDBNumberNull(dtbRetrieve.Rows(i).Item("APAmt")), False)
                            ElseIf dtbRetrieve.Rows(i).Item("DataType") = "QUALIFYING" Then
                                txtCVQualifying.Text = FormatNumber(IsDBNumberNull(dtbRetrieve.Rows(i).Item("CVAmt")), False)
                                txtADQualifying.Text = FormatNumber(IsDBNumberNull(dtbRetrieve.Rows(i).Item("APAmt")), False)

                                txtExpenditure.Text = FormatNumber(IsDBNumberNull(dtbRetrieve.Rows(i).Item("CVAmt")), False)
                                txtResidual.Text = FormatNumber(IsDBNumberNull(dtbRetrieve.Rows(i).Item("ResidualAmt")), False)
                            End If
                        Next
                    End If
                    dtbRetrieve = Nothing
                End If
            End With
            ' Reports success only when both queries and all control updates have completed.
            gf_RetrieveRecord = True
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_RetrieveRecord = False
        End Try
    End Function

    ''' <summary>
    ''' Finds the code of an existing transfer with the same company, year, period and item pair.
    ''' sFinCode comes back as "" when none exists. CA item codes are compared when both sides are
    ''' FINTYPE2, and asset item codes otherwise, matching the way gf_SaveRecord stores each kind.
    ''' Only the first match is taken.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, _
                                      ByRef sFiscalMonth As String, _
                                      ByRef cboFromAssetItem As FMerge_LookUp, _
                                      ByRef cboToAssetItem As FMerge_LookUp, _
                                      ByRef cboFromCAItem As FMerge_LookUp, _
                                      ByRef cboToCAItem As FMerge_LookUp, _
                                      ByRef sFromTypeOFFinance As String, _
                                      ByRef sToTypeOFFinance As String) As Boolean
        Dim dtsAssetItemCode As DataSet
        Dim strQuery As String

        Try
            gf_RetrieveRecord = True
            dtsAssetItemCode = New DataSet

            ' Cleared before the query, so "" means not found, including after an exception.
            sFinCode = ""
            'sp_Trx_AR_Transfer_ItemCodeRetrieve : To check whether records ALREADY EXISTS in the Trx_AR_Transfer_Main table before insert/update
            strQuery = "SELECT Fin_AR_Trsf_Code FROM Trx_AR_Transfer_Main WITH (NOLOCK) WHERE CompanyID = '" & gCompanyID & "' " & _
                       "AND FiscalYear = '" & gCurrentYear & "' AND " & _
                       "      FiscalMonth = '" & sFiscalMonth & "'"

            ' The CA pair is compared only for FINTYPE2 on both sides; every other combination
            ' uses the asset item pair, because that is what gf_SaveRecord writes in those cases.
            If sFromTypeOFFinance = "FINTYPE2" And sToTypeOFFinance = "FINTYPE2" Then
                strQuery = strQuery & " AND Fin_From_AR_CAItem_Code = '" & cboFromCAItem.Text("Fin_AR_CAItem_Code") & "' AND " & _
                           "Fin_To_AR_CAItem_Code = '" & cboToCAItem.Text("Fin_AR_CAItem_Code") & "'"
            Else

                strQuery = strQuery & " AND Fin_From_AR_Item_Code = '" & cboFromAssetItem.Text("Fin_AR_Item_Code") & "' AND " & _
                           "Fin_To_AR_Item_Code = '" & cboToAssetItem.Text("Fin_AR_Item_Code") & "'"
            End If

            dtsAssetItemCode = gf_ExecuteDataset(strQuery)

            With dtsAssetItemCode
                If .Tables.Count > 0 Then
                    Dim dtbAssetItemCode As DataTable
                    dtbAssetItemCode = .Tables(0)

                    If dtbAssetItemCode.Rows.Count > 0 Then
                        ' Only Rows(0) is read, so if several records share the same period and
                        ' pair, the first one returned is the one chosen.
                        sFinCode = CStr(dtbAssetItemCode.Rows(0)("Fin_AR_Trsf_Code"))
                    End If
                    dtbAssetItemCode = Nothing
                End If
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_RetrieveRecord = False
        End Try
    End Function
    'Used to validate user's security access rights before allowing them to perform an insert/update/delete operation within
    'this form.
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean
        ' Checks the save permission when blnIsSave is True, and the delete permission otherwise,
        ' both under the "MultiTranx" form key for the current UserGroupId. Any exception results
        ' in access being denied.
        Try
            gf_ValidateUserSecurities = True
            If blnIsSave = True Then
                gf_ValidateUserSecurities = gf_ValidateAllowSaveForm("MultiTranx", UserGroupId)
            Else
                gf_ValidateUserSecurities = gf_ValidateAllowDeleteForm("MultiTranx", UserGroupId)
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False
        End Try
    End Function

End Class
