' Loads, validates, saves and deletes asset item rows in M_AR_AssetItem for the current company
' (gCompanyID), working directly on the screen's grid, lookup, text, number and check box
' controls, which are passed in by reference. Setup binds the summary grid and configures the
' lookups. gf_MainCat and then gf_SubCat narrow the category lookups as the user picks an asset
' type and then a main category. The large gf_Validate overload runs its field checks in a fixed
' order, stops at the first failure, and uses the private overload to reject duplicate codes or
' descriptions. Saving and deleting first write an audit trail row and only then run the stored
' procedure; whether sFinCode is empty decides between insert and update. The two-argument
' gf_Validate fetches the item's reference count from a stored procedure; the one-argument
' overload turns a nonzero count into a refusal, and gf_RetrieveRecord uses it to lock the
' financing type.
Imports System.Data.SqlClient

Public Class clsMARAssetRegister
    Inherits clsData

    ''' <summary>
    ''' Base-class member; the screen's setup work is done by the overload further down that
    ''' receives the grid and lookup controls.
    ''' </summary>
    Public Overrides Function gf_IntializeForm() As Boolean

    End Function

    Public Overrides Function gf_RetrieveRecord() As System.Data.DataSet

    End Function

    Public Overrides Function gf_DeleteRecord() As Boolean

    End Function

    Public Overrides Function gf_SaveRecord() As Boolean

    End Function

    Public Overrides Function gf_Validate() As Boolean

    End Function

    Public Overloads Function gf_IntializeForm(ByRef dgvSummary As DrateTix.FMerge_DataGridView_Ext, _
                                     ByRef cboAssetType As DrateTix.FMerge_LookUp, _
                                     ByRef cboBizSource As DrateTix.FMerge_LookUp, _
                                     ByRef cboLocation As DrateTix.FMerge_LookUp, _
                                     ByRef cboDepartment As DrateTix.FMerge_LookUp, _
                                     ByRef cboTypeofFinance As DrateTix.FMerge_LookUp, _
                                     ByRef cboNetBookValueRestriction As DrateTix.FMerge_LookUp) As Boolean

        ' Variables
        Dim sSQLCmd As String
        ' Reused: first holds the grid data, later the AR profile result.
        Dim objDataSet As DataSet
        ' Begin of Bugs 1452 Also get the Main, Sub, and Asset Type Codes
        Dim sqlParam As SqlParameter
        Dim sSPName As String

        Try
            ' Retrieve all Fixed Asset Category
            'Begin Redmine #1297 Fin Declaration: Need to add a column "Type of Financing" in this screen
            sSQLCmd = "SELECT Fin_AR_Item_Code, A.Code, A.Description, B.Code AS SubCatCode, B.Description AS SubCat, E.Description AS TypeOfFinance  " & _
                         "FROM M_AR_AssetItem A WITH (NOLOCK)   " & _
                         "INNER JOIN M_AR_SubCategory B WITH (NOLOCK) ON     " & _
                         "     A.Fin_AR_SubCategory_Code = B.Fin_AR_SubCategory_Code     " & _
                         "INNER JOIN M_AR_MainCategory C WITH (NOLOCK) ON " & _
                         "B.Fin_AR_MainCategory_Code = C.Fin_AR_MainCategory_Code     " & _
                         "INNER JOIN M_AR_AssetsType D WITH (NOLOCK) ON   " & _
                         "C.Fin_AR_AssetType_Code = D.Fin_AR_AssetType_Code   " & _
                         "INNER JOIN M_SystemParameter E ON E.ParameterID=A.TypeOfFinancingCode " & _
                         "WHERE A.CompanyID = '" & gCompanyID & "'   " & _
                         "ORDER BY A.Code, B.Code, C.Code, D.Code"
            'End Redmine #1297
            objDataSet = gf_ExecuteDataset(sSQLCmd)

            ' Intialize DataGrid
            With dgvSummary.dgvData
                ' The grid is bound straight to the first returned table. The column lookups below
                ' rely on the aliases SubCatCode, SubCat and TypeOfFinance given in the query.
                .DataSource = objDataSet.Tables(0)
                .Refresh()

                ' The key column stays in the bound table so a selected row can still supply
                ' Fin_AR_Item_Code, but the user doesn't see it.
                .Columns("Fin_AR_Item_Code").Visible = False

                .Columns("Code").HeaderText = "Asset Item Code"
                .Columns("Description").HeaderText = "Asset Item Description"
                .Columns("SubCatCode").HeaderText = "Sub-Cate Code"
                .Columns("SubCat").HeaderText = "Sub-Cate Description"
                'Begin Redmine #1297 Fin Declaration: Need to add a column "Type of Financing" in this screen
                .Columns("TypeOfFinance").HeaderText = "Type Of Financing"
                'End Redmine #1297

                .Columns("Code").Width = 110
                .Columns("Description").Width = 200
                .Columns("SubCatCode").Width = 110
                .Columns("SubCat").Width = 200
                'Begin Redmine #1297 Fin Declaration: Need to add a column "Type of Financing" in this screen
                .Columns("TypeOfFinance").Width = 130
                'End Redmine #1297
            End With

            ' Populate Fixed Asset Type Control
            With cboAssetType
                ' Each lookup gets its connection string plus its query split into select, where
                ' and order-by pieces. The asset type list is filtered by company and sorted by
                ' code. gf_MainCat later reads this lookup's Fin_AR_AssetType_Code to filter the
                ' main categories.
                .ConnectionString = strConnection
                .SetQuerry = "SELECT Fin_AR_AssetType_Code, Code, Description FROM M_AR_AssetsType WITH (NOLOCK)"
                .WhereClause = "WHERE CompanyID = '" & gCompanyID & "'"
                .OrderBy = "ORDER BY Code"
                .ReturnValue = "Description"
            End With

            ' Begin Bugs 1452 Handle Audit trial by using ID instead of text and Also Populate Default AR Location, AR BizSource and AR Department

            ' Populate Source, Location and Department controls
            gs_ARTranxInitializeBizLocDepart(cboBizSource, cboLocation, cboDepartment, True, True)

            ' Begin Bugs 1452 get default Location, BizSource and Department from M_AR_Profile
            ' Store the data into DataSet
            sqlParam = New SqlParameter("@CompanyID", SqlDbType.Int)
            ' The company ID is sent as an Int parameter to the profile procedure; only the first
            ' row of its first table is read below.
            sSPName = "Finproc_M_AR_ProfileSelect"
            sqlParam.Value = gCompanyID

            objDataSet = gf_ExecuteStoredProcedureDataSet(CommandType.StoredProcedure, sSPName, sqlParam)

            With objDataSet
                ' A missing table or an empty table skips the defaults quietly, so the three
                ' lookups keep whatever the shared initializer put in them.
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            With .Rows(0)
                                ' Each stored key is passed through IsDBNumberNull and handed to
                                ' ReturnID together with the key column to match on, so the
                                ' profile's source, location and department become the preselected
                                ' entries.
                                cboBizSource.ReturnID(IsDBNumberNull(.Item("Fin_AR_BizSource_Code")), "Fin_AR_BizSource_Code")
                                cboLocation.ReturnID(IsDBNumberNull(.Item("Fin_AR_Location_Code")), "Fin_AR_Location_Code")
                                cboDepartment.ReturnID(IsDBNumberNull(.Item("Fin_AR_Department_Code")), "Fin_AR_Department_Code")

                            End With
                        End If
                    End With
                End If
            End With
            'End of Bugs 1452

            'End Bugs 1452

            'Begin Redmine #1297 Fin Declaration: Need to add a column "Type of Financing" in this screen
            'Populate Type of Financing Control
            With cboTypeofFinance
                ' Financing types come from M_SystemParameter rows of type FINANCINGTYPE, listed
                ' by description in descending order. gf_SaveRecord later sends the selected
                ' ParameterID, not the description.
                .ConnectionString = strConnection
                .SetQuerry = "SELECT ParameterID, Description FROM M_SystemParameter WITH (NOLOCK) "
                .WhereClause = "WHERE ParameterType = 'FINANCINGTYPE' "
                .OrderBy = "ORDER BY Description DESC"
                .ReturnValue = "Description"
            End With
            'End Redmine #1297

            'Task #1764: Add a NB Value Restriction on depreciation for R&D assets
            With cboNetBookValueRestriction
                ' The net book value restriction choices use QNQPARAM parameters but leave out the
                ' EXPENDITURE and RESIDUAL IDs. As with financing, save stores the ParameterID and
                ' retrieve selects by it.
                .ConnectionString = strConnection
                .SetQuerry = "SELECT ParameterID, Description FROM M_SystemParameter WITH (NOLOCK) "
                .WhereClause = "WHERE ParameterType = 'QNQPARAM' AND ParameterID NOT IN ('EXPENDITURE', 'RESIDUAL') "
                .OrderBy = "ORDER BY Description DESC"
                .ReturnValue = "Description"
            End With

        Catch ex As Exception
            ' Errors are reported through the shared handler and are not rethrown to the caller.
            gclsError.gf_ErrorHandler(ex)
        End Try

    End Function

    ''' <summary>
    ''' First cascading step. Call it after the asset type lookup has a selection, because the where
    ''' clause is built once, from the Fin_AR_AssetType_Code that cboAssetType holds at the moment
    ''' of the call. Choosing another asset type needs another call to refresh the main category
    ''' list.
    ''' </summary>
    Public Sub gf_MainCat(ByRef cboAssetType As DrateTix.FMerge_LookUp, _
                          ByRef cboMainCat As DrateTix.FMerge_LookUp)

        ' Populate Fixed Asset Category Control
        With cboMainCat
            .ConnectionString = strConnection
            .SetQuerry = "SELECT Fin_AR_MainCategory_Code, Code, Description FROM M_AR_MainCategory WITH (NOLOCK) "
            .WhereClause = "WHERE CompanyID = '" & gCompanyID & "' AND " & _
                           "      Fin_AR_AssetType_Code = '" & cboAssetType.Text("Fin_AR_AssetType_Code") & "'"
            .OrderBy = "ORDER BY Code"
            .ReturnValue = "Description"
        End With

    End Sub

    ''' <summary>
    ''' Second cascading step, one level down. The sub-category list is filtered by the
    ''' Fin_AR_MainCategory_Code selected in cboMainCat when this runs, so call it after a main
    ''' category is chosen and again whenever that choice changes.
    ''' </summary>
    Public Sub gf_SubCat(ByRef cboMainCat As DrateTix.FMerge_LookUp, _
                         ByRef cboSubCat As DrateTix.FMerge_LookUp)

        ' Populate Fixed Asset Sub-Category Control
        With cboSubCat
            .ConnectionString = strConnection
            .SetQuerry = "SELECT Fin_AR_SubCategory_Code, Code, Description FROM M_AR_SubCategory WITH (NOLOCK) "
            .WhereClause = "WHERE CompanyID = '" & gCompanyID & "' AND " & _
                           "      Fin_AR_MainCategory_Code = '" & cboMainCat.Text("Fin_AR_MainCategory_Code") & "'"
            .OrderBy = "ORDER BY Code"
            .ReturnValue = "Description"
        End With

    End Sub

    ' Function returns FALSE when failure and TRUE when success
    'Begin Redmine #1764: Add a NB Value Restriction on depreciation for R&D assets
    Public Overloads Function gf_Validate(ByRef ErrorProvider As ErrorProvider, _
                                ByRef cboType As DrateTix.FMerge_LookUp, _
                                ByRef cboMainCat As DrateTix.FMerge_LookUp, _
                                ByRef cboSubCat As DrateTix.FMerge_LookUp, _
                                ByRef txtCode As DrateTix.FMerge_TextBox, _
                                ByRef txtDescription As DrateTix.FMerge_TextBox, _
                                ByRef cboBizSource As DrateTix.FMerge_LookUp, _
                                ByRef cboLocation As DrateTix.FMerge_LookUp, _
                                ByRef cboDepartment As DrateTix.FMerge_LookUp, _
                                ByRef rbtnPercentage As RadioButton, _
                                ByRef txtDepreciationRate As DrateTix.FMerge_NumberBox, _
                                ByRef rbtnDenominator As RadioButton, _
                                ByRef txtDenominator As DrateTix.FMerge_NumberBox, _
                                ByRef txtNumerator As DrateTix.FMerge_NumberBox, _
                                ByRef cboTypeofFinancing As DrateTix.FMerge_LookUp, _
                                ByRef txtThresholdAmount As DrateTix.FMerge_NumberBox, _
                                ByRef chkUseThreshold As System.Windows.Forms.CheckBox, _
                                ByRef chkRetrictCF As System.Windows.Forms.CheckBox, _
                                ByRef sFinCode As String, _
                                ByRef cboNetBookValueRestriction As DrateTix.FMerge_LookUp, _
                                ByRef numNetBookValueRestriction As DrateTix.FMerge_NumberBox) As Boolean
        'End Redmine #1764: Add a NB Value Restriction on depreciation for R&D assets

        ' Variables
        Dim sCode As String

        ' Checks run in a fixed order and the function leaves at the first failure, so the user
        ' sees one error mark at a time. The order is: AR profile, hierarchy and text fields, code
        ' format and duplicates, source/location/department, depreciation rate, financing,
        ' threshold, then the net book value restriction. The function returns True only when all
        ' checks pass; an exception returns False.
        Try

            gf_Validate = True
            ' Removes the marks from the previous round on the passed provider before any new
            ' check sets one.
            ErrorProvider.Clear()

            ' NoARProfile

            If gf_DetermineIsARProfileExists() = False Then
                ' Without an AR profile nothing else is checked. The message box comes from the
                ' error handler, keyed by "NoARProfile", rather than from an error mark on a
                ' control.
                gclsError.gf_ErrorHandler("NoARProfile", MessageBoxButtons.OK, MessageBoxIcon.Error)
                gf_Validate = False
                Exit Function
            End If
            ' Validate Main Item Type

            If cboType.Text.Trim = "" Then
                ' Blank or whitespace-only text counts as missing, because each check trims before
                ' comparing with "".
                ErrorProvider.SetError(cboType, resourcesError.GetString("InvARAssetType"))
                gf_Validate = False
                Exit Function
            End If

            ' Validate Main Category Desc

            If cboMainCat.Text.Trim = "" Then
                ErrorProvider.SetError(cboMainCat, resourcesError.GetString("InvalidMainCatDesc"))
                gf_Validate = False
                Exit Function
            End If

            ' Validate Sub Category Desc

            If cboSubCat.Text.Trim = "" Then
                ErrorProvider.SetError(cboSubCat, resourcesError.GetString("InvalidSubCatDesc"))
                gf_Validate = False
                Exit Function
            End If

            ' Validate Item Code

            If txtCode.Text.Trim = "" Then
                ErrorProvider.SetError(txtCode, resourcesError.GetString("InvalidCode"))
                gf_Validate = False
                Exit Function
            End If

            ' Validate Item Desc

            If txtDescription.Text.Trim = "" Then
                ErrorProvider.SetError(txtDescription, resourcesError.GetString("InvalidDesc"))
                gf_Validate = False
                Exit Function
            End If

            ' Validate Item Code (No Space)
            sCode = txtCode.Text
            ' The test runs on the untrimmed text, so "AB 01" and "AB01 " are both rejected, even
            ' though the earlier blank check trimmed.
            If sCode.Contains(" ") Then
                ErrorProvider.SetError(txtCode, resourcesError.GetString("CodeWithSpace"))
                gf_Validate = False
                Exit Function
            End If

            ' Validate Item Code (Redundant)

            If gf_Validate(ErrorProvider, 0, txtCode, sFinCode) = False Then
                gf_Validate = False
                Exit Function
            End If

            ' Validate Item Desc (Redundant)

            If gf_Validate(ErrorProvider, 1, txtDescription, sFinCode) = False Then
                ' Mode 1 repeats the duplicate search on the description.
                gf_Validate = False
                Exit Function
            End If

            ' ARBizSource

            If cboBizSource.Text.Trim = "" Then
                ' Source, location and department follow the same pattern: the lookup text must be
                ' non-empty after trimming.
                ErrorProvider.SetError(cboBizSource, resourcesError.GetString("InvARBizSource"))
                gf_Validate = False
                Exit Function
            End If

            'ARLocation

            If cboLocation.Text.Trim = "" Then
                ErrorProvider.SetError(cboLocation, resourcesError.GetString("InvARLocation"))
                gf_Validate = False
                Exit Function
            End If

            ' ARDepartment

            If cboDepartment.Text.Trim = "" Then
                ErrorProvider.SetError(cboDepartment, resourcesError.GetString("InvARDepartment"))
                gf_Validate = False
                Exit Function
            End If

            'DepreciationRatePercentage
            If rbtnPercentage.Checked = True Then
                ' Percentage mode allows up to 100 inclusive: 100 passes and 100.5 fails. From
                ' this check on, error marks go to mdiMain.ErrorProvider rather than to the
                ' ErrorProvider argument.
                If IsDBNumberNull(txtDepreciationRate.Text) > 100 Then
                    mdiMain.ErrorProvider.SetError(txtDepreciationRate, resourcesError.GetString("DepreciationRatePercentage"))
                    gf_Validate = False
                    Exit Function
                End If
            End If
            ' In fraction mode the denominator may not exceed the numerator, and the denominator
            ' must be above zero. Denominator 2 with numerator 5 passes; 5 with 2 fails the first
            ' test; 0 with 5 fails the second. The two radio buttons are tested separately, so
            ' when neither is checked no rate check runs.
            If rbtnDenominator.Checked = True Then
                ' DepreciationRateNumerator
                If IsDBNumberNull(txtDenominator.Text) > IsDBNumberNull(txtNumerator.Text) Then
                    mdiMain.ErrorProvider.SetError(txtDenominator, resourcesError.GetString("InvalidDepreciationRateDenominator"))
                    gf_Validate = False
                    Exit Function
                End If
                'DepreciationRateDenominator
                If IsDBNumberNull(txtDenominator.Text) <= 0 Then
                    mdiMain.ErrorProvider.SetError(txtDenominator, resourcesError.GetString("DepreciationRateDenominator"))
                    gf_Validate = False
                    Exit Function
                End If
                If IsDBNumberNull(txtNumerator.Text) <= 0 Then
                    mdiMain.ErrorProvider.SetError(txtNumerator, resourcesError.GetString("DepreciationRateNumerator"))
                    gf_Validate = False
                    Exit Function
                End If
            End If

            'TypeOfFinancingCode
            If cboTypeofFinancing.Text.Trim = "" Then
                ' Financing type is required regardless of rate mode.
                mdiMain.ErrorProvider.SetError(cboTypeofFinancing, resourcesError.GetString("InvalidARTypeFinance"))
                gf_Validate = False
                Exit Function
            End If
            'ThresholdAmount
            If IsDBNumberNull(txtThresholdAmount.Text) < 0 Then
                ' A negative threshold fails. Zero passes with no further demand, while any
                ' positive amount, say 500, needs UseThreshold or restrict carry forward ticked.
                mdiMain.ErrorProvider.SetError(txtThresholdAmount, resourcesError.GetString("InvalidThresholdAmount"))
                gf_Validate = False
                Exit Function
            End If
            ' UseThreshold
            If IsDBNumberNull(txtThresholdAmount.Text) > 0 Then
                If chkUseThreshold.Checked = False And chkRetrictCF.Checked = False Then
                    ' When both boxes are empty, the mark is placed on chkUseThreshold.
                    mdiMain.ErrorProvider.SetError(chkUseThreshold, resourcesError.GetString("InvalidChk"))
                    gf_Validate = False
                    Exit Function
                End If
            End If

            ' The restriction fields are checked only while they are visible, so the screen's
            ' visibility state decides whether they are required. A visible combo must have a
            ' choice, and a visible amount must not be zero.
            If cboNetBookValueRestriction.Visible = True Then
                If cboNetBookValueRestriction.Text.Trim = "" Then
                    mdiMain.ErrorProvider.SetError(cboNetBookValueRestriction, resourcesError.GetString("InvalidAROption"))
                    gf_Validate = False
                    Exit Function
                End If
            End If

            If numNetBookValueRestriction.Visible = True Then
                ' Only a value equal to zero after IsDBNumberNull is rejected here.
                If IsDBNumberNull(numNetBookValueRestriction.Text) = 0 Then
                    mdiMain.ErrorProvider.SetError(numNetBookValueRestriction, resourcesError.GetString("InvalidARAmount"))
                    gf_Validate = False
                    Exit Function
                End If
            End If

            ' If everything validates ok, then return true

        Catch ex As Exception
            ' Any exception counts as a failed validation.
            gclsError.gf_ErrorHandler(ex, False)
            gf_Validate = False
        End Try

    End Function

    ' Function returns FALSE when failure and TRUE when success
    Private Overloads Function gf_Validate(ByRef ErrorProvider As ErrorProvider, _
                                 ByRef iType As Integer, _
                                 ByRef txtValidatedObj As DrateTix.FMerge_TextBox, _
                                 ByRef sFinCode As String) As Boolean

        ' Variables
        Dim objDataSet As DataSet
        Dim sSQLCmd As String
        Dim sValidatedValue As String   ' Value being validated
        Dim sError As String            ' Error resource

        ' Builds a SELECT on M_AR_AssetItem for the company, matching the code when iType is 0 and
        ' the description for any other iType. When sFinCode is given, the function excludes that
        ' row. A found row marks txtValidatedObj with RedundantName or redundantDescription and
        ' returns False.
        Try

            ' Clears the provider, which also drops any mark set earlier in the same round.
            ErrorProvider.Clear()
            gf_Validate = True

            ' Retrieve the data
            objDataSet = New DataSet
            ' Trimmed so that leading or trailing spaces don't hide a duplicate.
            sValidatedValue = txtValidatedObj.Text.Trim()
            ' Doubling single quotes keeps the value inside the SQL string literal: Dept's becomes
            ' Dept''s.
            sValidatedValue = sValidatedValue.Replace("'", "''")
            sSQLCmd = "SELECT * FROM M_AR_AssetItem WITH (NOLOCK) WHERE CompanyID='" & gCompanyID & "' AND "
            If iType = 0 Then
                sSQLCmd = sSQLCmd & "Code = '" & sValidatedValue & "'"
            Else
                sSQLCmd = sSQLCmd & "Description = '" & sValidatedValue & "'"
            End If

            ' If a Fin File no is specified in edit mode, excluded so as not to check against itself
            If sFinCode <> "" Then
                ' In edit mode the item's own key is excluded, so saving an unchanged code doesn't
                ' match itself. For a new item sFinCode is "" and every row of the company is
                ' compared.
                sSQLCmd = sSQLCmd & " AND Fin_AR_Item_Code <> '" & Replace(sFinCode, "'", "''") & "'"
            End If

            ' Only whether a row exists matters; its columns are never read.
            objDataSet = gf_ExecuteDataset(sSQLCmd)

            With objDataSet
                ' Only 1 table will be return. 
                ' Therefore, this is the correct way to check 
                ' instead of checking Columns > 0 because it might get 2 columns in the table but no value.
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' If value is already in the database, ring the error bell
                            sError = ""
                            If iType = 0 Then
                                sError = "RedundantName"
                            Else
                                sError = "redundantDescription"
                            End If
                            ' The mark sits on whichever box was checked, code or description.
                            ErrorProvider.SetError(txtValidatedObj, resourcesError.GetString(sError))
                            gf_Validate = False
                            Exit Function
                        End If
                    End With
                End If
            End With

            Return gf_Validate

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
        End Try

    End Function

    ''' <summary>
    ''' Decides whether an item may be removed. An empty key fails at once; otherwise the reference
    ''' count from the two-argument overload must be zero. A count above zero, even 1, shows the
    ''' "MainCategoryUsed" message and returns False, and a failed inner call also returns False.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef sFinCode As String) As Boolean

        ' Variables
        Dim iCountValidated As Integer

        Try

            gf_Validate = True

            If sFinCode = "" Then
                ' An empty key means no saved item, so there is nothing to check and the result is
                ' False.
                gf_Validate = False
                Exit Function
            End If

            ' Check whether the Type have been referenced in Asset Registration
            iCountValidated = 0
            ' If the inner call fails, the check fails.
            If Not gf_Validate(sFinCode, iCountValidated) Then
                gf_Validate = False
                Exit Function
            End If

            If iCountValidated > 0 Then
                gclsError.gf_ErrorHandler("MainCategoryUsed", MessageBoxButtons.OK, MessageBoxIcon.Error)
                gf_Validate = False
                Exit Function
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_Validate = False
        End Try

    End Function

    ''' <summary>
    ''' Calls Finproc_M_AR_AssetItemDeleteValidated with the item key and company, and hands the
    ''' procedure's output count back through the ByRef iCountValidated. Returns False only when the
    ''' call or the conversion throws; the count is then left as the caller set it.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef sFinCode As String, _
                                ByRef iCountValidated As Integer) As Boolean

        ' Variables
        Dim objDataSet As DataSet
        Dim sSPName As String
        ' VB array bounds are upper bounds, so sqlParam(2) holds three parameters, indexes 0 to 2.
        Dim sqlParam(2) As SqlParameter

        Try

            gf_Validate = True

            objDataSet = New DataSet
            sqlParam(0) = New SqlParameter("@Fin_AR_Item_Code", SqlDbType.Int)
            sqlParam(1) = New SqlParameter("@CompanyID", SqlDbType.Int)
            sqlParam(2) = New SqlParameter("@iCountValidated", SqlDbType.Int)

            sSPName = "Finproc_M_AR_AssetItemDeleteValidated"

            ' The string key goes into an Int parameter and is converted when the command runs, so
            ' it has to be numeric text.
            sqlParam(0).Value = sFinCode
            sqlParam(1).Value = gCompanyID
            ' Only the count is an output; the key and company stay input parameters.
            sqlParam(2).Direction = ParameterDirection.Output

            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSPName, sqlParam)
            ' CInt on the output value. If the procedure leaves it NULL, the cast throws and the
            ' catch returns False.
            iCountValidated = CInt(sqlParam(2).Value)

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_Validate = False
        End Try

    End Function

    ' Function returns FALSE when failure and TRUE when success
    'Begin Redmine #1764: Add a NB Value Restriction on depreciation for R&D assets
    Public Overloads Function gf_SaveRecord(ByRef sFinCode As String, _
                                  ByRef cboSubCat As DrateTix.FMerge_LookUp, _
                                  ByRef txtCode As DrateTix.FMerge_TextBox, _
                                  ByRef txtDescription As DrateTix.FMerge_TextBox, _
                                  ByRef cboBizSource As DrateTix.FMerge_LookUp, _
                                  ByRef cboLocation As DrateTix.FMerge_LookUp, _
                                  ByRef cboDepartment As DrateTix.FMerge_LookUp, _
                                  ByRef txtDepreciationRate As DrateTix.FMerge_NumberBox, _
                                  ByRef txtDenominator As DrateTix.FMerge_NumberBox, _
                                  ByRef txtNumerator As DrateTix.FMerge_NumberBox, _
                                  ByRef cboTypeofFinancing As DrateTix.FMerge_LookUp, _
                                  ByRef txtThresholdAmount As DrateTix.FMerge_NumberBox, _
                                  ByRef chkUseThreshold As System.Windows.Forms.CheckBox, _
                                  ByRef chkRetrictCF As System.Windows.Forms.CheckBox, _
                                  ByRef chkNetBookValueRetriction As System.Windows.Forms.CheckBox, _
                                  ByRef cboNetBookValueRestriction As DrateTix.FMerge_LookUp, _
                                  ByRef numNetBookValueRestriction As DrateTix.FMerge_NumberBox, _
                                  ByRef chkIsDisposalItem As System.Windows.Forms.CheckBox, _
                            ByRef sFormName As String) As Boolean
        'End Redmine #1764: Add a NB Value Restriction on depreciation for R&D assets

        ' Variables
        Dim sAuditTrialActionCode As String     ' Insert, Modified or Delete
        'Begin Task #1154 Type the AR item code and indicate the sub category if code used by AP item master data
        Dim sSPName As String
        Dim sAuditTrialCodeChanged As String
        Dim sFinCodeExisting As String
        'End Task #1154

        Dim paramCompanyID As SqlParameter
        Dim paramFin_AR_SubCategory_Code As SqlParameter
        Dim paramCode As SqlParameter
        Dim paramDescription As SqlParameter
        Dim paramFin_AR_BizSource_Code As SqlParameter
        Dim paramFin_AR_Location_Code As SqlParameter
        Dim paramFin_AR_Department_Code As SqlParameter
        Dim paramDepreciationRatePercentage As SqlParameter
        Dim paramDepreciationRateDenominator As SqlParameter
        Dim paramDepreciationRateNumerator As SqlParameter
        Dim paramTypeOfFinancingCode As SqlParameter
        Dim paramThresholdAmount As SqlParameter
        Dim paramUseThreshold As SqlParameter
        Dim paramRestrictCarryForward As SqlParameter
        Dim paramNetBookValueRestriction As SqlParameter
        Dim paramNetBookValueRestrictionType As SqlParameter
        Dim paramNetBookValueRestrictionAmt As SqlParameter
        Dim paramIsDisposalItem As SqlParameter
        Dim paramFin_AR_M_ReturnCode As SqlParameter

        ' Chooses insert or update from sFinCode, fills one SqlParameter per column from the
        ' controls, writes the audit trail row, then runs the chosen stored procedure. Returns
        ' False if the audit insert fails or anything throws. No field checks happen here; those
        ' are in gf_Validate.
        Try

            ' Reset, so the audit trail gets an empty change note unless an update alters the
            ' code.
            sAuditTrialActionCode = ""
            sAuditTrialCodeChanged = ""
            sFinCodeExisting = ""
            ' Starts True; only the audit failure path or an exception changes it.
            gf_SaveRecord = True

            ' Prepare the parameters
            paramCompanyID = New SqlParameter("@CompanyID", SqlDbType.Int)
            paramFin_AR_SubCategory_Code = New SqlParameter("@Fin_AR_SubCategory_Code", SqlDbType.Int)
            paramCode = New SqlParameter("@Code", SqlDbType.NVarChar, 20)
            paramDescription = New SqlParameter("@Description", SqlDbType.NVarChar, 100)
            paramFin_AR_BizSource_Code = New SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.Int)
            paramFin_AR_Location_Code = New SqlParameter("@Fin_AR_Location_Code", SqlDbType.Int)
            paramFin_AR_Department_Code = New SqlParameter("@Fin_AR_Department_Code", SqlDbType.Int)
            paramDepreciationRatePercentage = New SqlParameter("@DepreciationRatePercentage", SqlDbType.Float)
            paramDepreciationRateDenominator = New SqlParameter("@DepreciationRateDenominator", SqlDbType.Float)
            paramDepreciationRateNumerator = New SqlParameter("@DepreciationRateNumerator", SqlDbType.Float)
            paramTypeOfFinancingCode = New SqlParameter("@TypeOfFinancingCode", SqlDbType.NVarChar, 20)
            paramThresholdAmount = New SqlParameter("@ThresholdAmount", SqlDbType.Float)
            paramUseThreshold = New SqlParameter("@UseThreshold", SqlDbType.Bit)
            paramRestrictCarryForward = New SqlParameter("@RestrictCarryForward", SqlDbType.Bit)
            paramNetBookValueRestriction = New SqlParameter("@NetBookValueRestriction", SqlDbType.Bit)
            paramNetBookValueRestrictionType = New SqlParameter("@NetBookValueRestrictionType", SqlDbType.NVarChar, 50)
            paramNetBookValueRestrictionAmt = New SqlParameter("@NetBookValueRestrictionAmt", SqlDbType.Decimal)
            paramIsDisposalItem = New SqlParameter("@IsDisposalItem", SqlDbType.Bit)
            paramFin_AR_M_ReturnCode = New SqlParameter("@Fin_AR_M_ReturnCode", SqlDbType.Int)


            ' An empty key means the item isn't stored yet, so Finproc_M_AR_AssetItemInsert is
            ' used and the last parameter is the output @Fin_AR_M_ReturnCode, starting at 0.
            ' Otherwise the update procedure is used.
            If sFinCode = "" Then
                sAuditTrialActionCode = "Insert"
                sSPName = "Finproc_M_AR_AssetItemInsert"

                ' This is the OUT parameter
                paramFin_AR_M_ReturnCode.Direction = ParameterDirection.Output
                'Begin Task #1154 Type the AR item code and indicate the sub category if code used by AP item master data
                paramFin_AR_M_ReturnCode.Value = ""
                'End Task #1154
                paramFin_AR_M_ReturnCode.Value = 0
            Else
                'Task #1154 obtain the Fin_AR_Itm_Code form AP item master
                'Begin Bugs 1340 Invalid audit trail by using Fin_AR_Itm_Code for Redmine #1154
                sFinCodeExisting = gf_RetrieveExistingCode(sFinCode)
                ' Compares the stored code with the typed one to build the audit note. For stored
                ' AB01 and typed AB02 the note reads Code has been change from "AB01" to "AB02",
                ' with Chr(34) supplying the double quotes. An unchanged code leaves the note
                ' empty.
                If (sFinCodeExisting <> txtCode.Text) Then
                    sAuditTrialCodeChanged = "Code has been change from " & Chr(34) & sFinCodeExisting & Chr(34) & " to " & Chr(34) & txtCode.Text & Chr(34)
                End If
                'End Bugs 1340

                ' In case of UPDATE: Fin_AR_M_ReturnCode is the PK, thus cannot be changed but treated as additional parameters
                sAuditTrialActionCode = "Update"
                sSPName = "Finproc_M_AR_AssetItemUpdate"

                ' Need to prepare a new parameters for key
                paramFin_AR_M_ReturnCode = New SqlParameter("@Fin_AR_Item_Code", SqlDbType.Int)
                ' For an update, the same variable now holds an input parameter named
                ' @Fin_AR_Item_Code with the key. The last slot of the parameter list therefore
                ' names the row to update instead of receiving an output.
                paramFin_AR_M_ReturnCode.Value = sFinCode

            End If

            ' Initialize the values
            paramCompanyID.Value = gCompanyID
            ' Lookup keys are read from the selected entries through Text(column), so
            ' sub-category, source, location and department each need a selection.
            paramFin_AR_SubCategory_Code.Value = cboSubCat.Text("Fin_AR_SubCategory_Code")
            paramCode.Value = txtCode.Text
            paramDescription.Value = txtDescription.Text
            paramFin_AR_BizSource_Code.Value = cboBizSource.Text("Fin_AR_BizSource_Code")
            paramFin_AR_Location_Code.Value = cboLocation.Text("Fin_AR_Location_Code")
            paramFin_AR_Department_Code.Value = cboDepartment.Text("Fin_AR_Department_Code")
            ' Both rate styles are always sent; the radio button choice itself isn't stored.
            ' gf_RetrieveRecord later infers the mode from which values are above zero.
            paramDepreciationRatePercentage.Value = IsDBNumberNull(txtDepreciationRate.Text)
            paramDepreciationRateDenominator.Value = IsDBNumberNull(txtDenominator.Text)
            paramDepreciationRateNumerator.Value = IsDBNumberNull(txtNumerator.Text)
            ' Financing is stored by its M_SystemParameter ParameterID.
            paramTypeOfFinancingCode.Value = cboTypeofFinancing.Text("ParameterID")
            paramThresholdAmount.Value = IsDBNumberNull(txtThresholdAmount.Text)
            paramUseThreshold.Value = chkUseThreshold.Checked
            ' This parameter receives the check box's CheckState, while the other flags receive
            ' Checked.
            paramRestrictCarryForward.Value = chkRetrictCF.CheckState
            paramNetBookValueRestriction.Value = chkNetBookValueRetriction.Checked

            ' With the restriction unchecked, type "" and amount 0 are stored, whatever the combo
            ' and the amount box show.
            If chkNetBookValueRetriction.Checked = True Then
                paramNetBookValueRestrictionType.Value = cboNetBookValueRestriction.Text("ParameterID")
                paramNetBookValueRestrictionAmt.Value = IsDBNumberNull(numNetBookValueRestriction.Text)
            Else
                paramNetBookValueRestrictionType.Value = ""
                paramNetBookValueRestrictionAmt.Value = 0
            End If

            ' Disposal flag is sent as the check box's Checked value.
            paramIsDisposalItem.Value = chkIsDisposalItem.Checked

            'Bugs #3196
            If gf_AuditTrialInsert(sFormName, "", "", "", "", _
                                "", paramCode.Value, "", "", "", _
                                "", "", sAuditTrialCodeChanged, sAuditTrialActionCode, False) = False Then
                ' The audit row is written before the stored procedure runs; if it reports
                ' failure, the save stops here and the item table is not touched. The audit row
                ' carries the new code taken from paramCode.
                gf_SaveRecord = False

                Exit Function
            End If

            ' Execute Stored Procedure to save
            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSPName, _
                    paramCompanyID, _
                    paramFin_AR_SubCategory_Code, _
                    paramCode, _
                    paramDescription, _
                    paramFin_AR_BizSource_Code, _
                    paramFin_AR_Location_Code, _
                    paramFin_AR_Department_Code, _
                    paramDepreciationRatePercentage, _
                    paramDepreciationRateDenominator, _
                    paramDepreciationRateNumerator, _
                    paramTypeOfFinancingCode, _
                    paramThresholdAmount, _
                    paramUseThreshold, _
                    paramRestrictCarryForward, _
                    paramNetBookValueRestriction, _
                    paramNetBookValueRestrictionType, _
                    paramNetBookValueRestrictionAmt, _
                    paramIsDisposalItem, _
                                        paramFin_AR_M_ReturnCode)

            ' Reaching here means the procedure ran without throwing.
            Return gf_SaveRecord

        Catch ex As Exception
            ' Exceptions, including one rethrown by gf_RetrieveExistingCode, are reported and
            ' turned into False.
            gclsError.gf_ErrorHandler(ex)
            gf_SaveRecord = False
        End Try

    End Function
    'Begin Task #1154 obtain the Fin_AR_Itm_Code form AP item master
    'Begin Bugs 1340 Invalid audit trail by using Fin_AR_Itm_Code for Redmine #1154
    Private Function gf_RetrieveExistingCode(ByRef sFinCode As String) As String

        ' Looks up the item's current code by key for the company, returning "" when no row
        ' matches. Exceptions are rethrown, so the calling save or delete reports them through its
        ' own handler.
        Dim objDataSet As DataSet
        Dim sSQLCmd As String

        Try
            gf_RetrieveExistingCode = ""

            objDataSet = New DataSet
            ' The key is quoted and its single quotes doubled, as in the duplicate check.
            sSQLCmd = "SELECT Code FROM M_AR_AssetItem WITH (NOLOCK) WHERE CompanyID = '" & gCompanyID & "' AND " & _
                            "Fin_AR_Item_Code = '" & Replace(sFinCode, "'", "''") & "'"

            objDataSet = gf_ExecuteDataset(sSQLCmd)

            With objDataSet
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            gf_RetrieveExistingCode = .Rows(0).Item("Code")
                        End If
                    End With
                End If
            End With


        Catch ex As Exception
            gf_RetrieveExistingCode = ""
            ' Throw keeps the original exception and stack for the caller's handler.
            Throw
        End Try

    End Function
    'End Bugs 1340
    'End Task #1154

    ' Function returns FALSE when failure and TRUE when success
    'Begin Task #1290 Not include "Asset Item Code" in Audit Trial's Description column
    Public Overloads Function gf_DeleteRecord(ByRef sFinCode As String, ByRef sFormName As String) As Boolean
        'End Task #1290

        ' Variables
        'Begin Task #1290 Not include "Asset Item Code" in Audit Trial's Description column
        Dim sCode As String
        'End Task #1290
        Dim sSPName As String
        ' One-element array (upper bound 0) for the key parameter.
        Dim sqlParam(0) As SqlParameter

        Try

            'Begin Task #1290 Not include "Asset Item Code" in Audit Trial's Description column
            sCode = ""
            'End Task #1290
            gf_DeleteRecord = True

            ' With an empty key there is nothing to delete, and the function returns True without
            ' touching the database or the audit trail.
            If sFinCode = "" Then
                Exit Function
            End If

            ' Prepare Query

            sqlParam(0) = New SqlParameter("@Fin_AR_Item_Code", SqlDbType.Int)
            sSPName = "Finproc_M_AR_AssetItemDelete"

            ' Initialize the values

            sqlParam(0).Value = sFinCode
            'Begin Task #1290 Not include "Asset Item Code" in Audit Trial's Description column
            sCode = gf_RetrieveExistingCode(sFinCode)

            ' The code is read while the row still exists, so the audit row records it. If the
            ' audit insert fails, the delete procedure isn't run.
            If gf_AuditTrialInsert(sFormName, "", "", "", _
                                  "", "", sCode, "", "", "", _
                                  "", "", "", "Delete", False) = False Then
                gf_DeleteRecord = False

                Exit Function
            End If
            'End Task #1290
            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSPName, sqlParam)

        Catch ex As Exception
            ' Exceptions return False after the handler reports them.
            gf_DeleteRecord = False
            gclsError.gf_ErrorHandler(ex)
        End Try

    End Function

    'Begin Redmine #1764: Add a NB Value Restriction on depreciation for R&D assets
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, _
                                      ByRef cboAssetType As DrateTix.FMerge_LookUp, _
                                      ByRef cboMainCat As DrateTix.FMerge_LookUp, _
                                      ByRef cboSubCat As DrateTix.FMerge_LookUp, _
                                      ByRef txtCode As DrateTix.FMerge_TextBox, _
                                      ByRef txtDescription As DrateTix.FMerge_TextBox, _
                                      ByRef cboBizSource As DrateTix.FMerge_LookUp, _
                                      ByRef cboLocation As DrateTix.FMerge_LookUp, _
                                      ByRef cboDepartment As DrateTix.FMerge_LookUp, _
                                      ByRef rbtnPercentage As RadioButton, _
                                      ByRef rbtnDenominator As RadioButton, _
                                      ByRef txtDepreciationRate As DrateTix.FMerge_NumberBox, _
                                      ByRef txtDenominator As DrateTix.FMerge_NumberBox, _
                                      ByRef txtNumerator As DrateTix.FMerge_NumberBox, _
                                      ByRef cboTypeofFinancing As DrateTix.FMerge_LookUp, _
                                      ByRef txtThresholdAmount As DrateTix.FMerge_NumberBox, _
                                      ByRef chkUseThreshold As System.Windows.Forms.CheckBox, _
                                      ByRef chkRetrictCF As System.Windows.Forms.CheckBox, _
                                      ByRef chkNetBookValueRetriction As System.Windows.Forms.CheckBox, _
                                      ByRef cboNetBookValueRestriction As DrateTix.FMerge_LookUp, _
                                      ByRef numNetBookValueRestriction As DrateTix.FMerge_NumberBox, _
                                      ByRef chkIsDisposalItem As System.Windows.Forms.CheckBox) As Boolean
        'End Redmine #1764: Add a NB Value Restriction on depreciation for R&D assets

        ' Variables
        Dim objDataSet As DataSet
        Dim sSQLCmd As String
        Dim iCountValidated As Integer

        ' Loads one item by key, joining up to the main category so the asset type and main
        ' category keys are available. It then pushes every value into the controls and sets the
        ' depreciation radio buttons. Afterwards the reference count decides whether the financing
        ' type may still be changed. An unknown key leaves the controls untouched and still
        ' returns True.
        Try

            gf_RetrieveRecord = True

            ' Retrieve the data
            objDataSet = New DataSet
            'Begin Redmine #1764: Add a NB Value Restriction on depreciation for R&D assets
            'Begin Task #1262 Add ThresholdAmount, UseThreshold,RestrictCarryForward fields to Asset Item Master Data 
            sSQLCmd = "SELECT C.Fin_AR_AssetType_Code, C.Fin_AR_MainCategory_Code, A.Fin_AR_SubCategory_Code, A.Code, A.Description,    " & _
                   "    Fin_AR_BizSource_Code, Fin_AR_Location_Code, Fin_AR_Department_Code,    " & _
                   "    DepreciationRatePercentage, DepreciationRateDenominator, DepreciationRateNumerator,    " & _
                   "    TypeOfFinancingCode, ThresholdAmount,    " & _
                   "    UseThreshold, RestrictCarryForward, NetBookValueRestriction, NetBookValueRestrictionType, NetBookValueRestrictionAmt," & _
                   "    IsDisposalItem" & _
                    " FROM M_AR_AssetItem A WITH (NOLOCK) " & _
                    "INNER JOIN M_AR_SubCategory B WITH (NOLOCK) ON  " & _
                    "     A.Fin_AR_SubCategory_Code = B.Fin_AR_SubCategory_Code  " & _
                    "INNER JOIN M_AR_MainCategory C WITH (NOLOCK) ON  " & _
                    "B.Fin_AR_MainCategory_Code = C.Fin_AR_MainCategory_Code  " & _
                    "WHERE A.CompanyID = '" & gCompanyID & "' AND  " & _
                    "Fin_AR_Item_Code = '" & Replace(sFinCode, "'", "''") & "'"
            'End Redmine #1764: Add a NB Value Restriction on depreciation for R&D assets
            'End Task #1262 Add ThresholdAmount, UseThreshold,RestrictCarryForward fields to Asset Item Master Data 
            objDataSet = gf_ExecuteDataset(sSQLCmd)

            With objDataSet

                ' Only 1 table will be return. 
                ' Therefore, this is the correct way to check 
                ' instead of checking Columns > 0 because it might get 2 columns in the table but no value.
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' Hierarchy keys are read through IsDBStrNull and selected top-down:
                            ' asset type, then main category, then sub-category.
                            With .Rows(0)
                                ' Populate the relevant text boxes

                                cboAssetType.ReturnID(IsDBStrNull(.Item("Fin_AR_AssetType_Code")), "Fin_AR_AssetType_Code")
                                cboMainCat.ReturnID(IsDBStrNull(.Item("Fin_AR_MainCategory_Code")), "Fin_AR_MainCategory_Code")
                                cboSubCat.ReturnID(IsDBStrNull(.Item("Fin_AR_SubCategory_Code")), "Fin_AR_SubCategory_Code")
                                ' Code and description go straight into the text boxes.
                                txtCode.Text = IsDBStrNull(.Item("Code"))
                                txtDescription.Text = IsDBStrNull(.Item("Description"))
                                cboBizSource.ReturnID(IsDBNumberNull(.Item("Fin_AR_BizSource_Code")), "Fin_AR_BizSource_Code")
                                cboLocation.ReturnID(IsDBNumberNull(.Item("Fin_AR_Location_Code")), "Fin_AR_Location_Code")
                                cboDepartment.ReturnID(IsDBNumberNull(.Item("Fin_AR_Department_Code")), "Fin_AR_Department_Code")

                                ' Picks the rate mode. A percentage above zero wins; otherwise a
                                ' denominator and numerator both above zero select fraction mode;
                                ' anything else falls back to percentage mode. Percentage,
                                ' denominator, numerator of 0, 2, 5 give fraction mode; 10, 2, 5
                                ' give percentage mode; 0, 0, 5 give percentage mode.
                                If IsDBNumberNull(.Item("DepreciationRatePercentage")) > 0 Then
                                    rbtnPercentage.Checked = True
                                    rbtnDenominator.Checked = False
                                    txtDepreciationRate.Enabled = True
                                    txtDenominator.Enabled = False
                                    txtNumerator.Enabled = False
                                ElseIf IsDBNumberNull(.Item("DepreciationRateDenominator")) > 0 And IsDBNumberNull(.Item("DepreciationRateNumerator")) > 0 Then
                                    rbtnPercentage.Checked = False
                                    rbtnDenominator.Checked = True
                                    txtDepreciationRate.Enabled = False
                                    txtDenominator.Enabled = True
                                    txtNumerator.Enabled = True
                                Else
                                    rbtnPercentage.Checked = True
                                    rbtnDenominator.Checked = False
                                    txtDepreciationRate.Enabled = True
                                    txtDenominator.Enabled = False
                                    txtNumerator.Enabled = False
                                End If

                                ' FormatNumber's second argument is a digit count. True converts
                                ' to -1, the regional default, while False gives 0, so the
                                ' denominator and numerator show as whole numbers.
                                txtDepreciationRate.Text = FormatNumber(IsDBNumberNull(.Item("DepreciationRatePercentage")), True)
                                txtDenominator.Text = FormatNumber(IsDBNumberNull(.Item("DepreciationRateDenominator")), False)
                                txtNumerator.Text = FormatNumber(IsDBNumberNull(.Item("DepreciationRateNumerator")), False)
                                ' Financing is selected by ParameterID, the same value
                                ' gf_SaveRecord stores.
                                cboTypeofFinancing.ReturnID(IsDBStrNull(.Item("TypeOfFinancingCode")), "ParameterID")

                                'End Task #1262

                                'Begin Redmine #1764: Add a NB Value Restriction on depreciation for R&D assets
                                txtThresholdAmount.Text = DrateTix.clsExtend.gf_NumBoxFormatNumber(IsDBNumberNull(.Item("ThresholdAmount")))
                                ' Any nonzero stored flag ticks the box; only 0 leaves it clear.
                                chkUseThreshold.Checked = If(IsDBNumberNull(.Item("UseThreshold")) = 0, False, True)
                                chkRetrictCF.Checked = If(IsDBNumberNull(.Item("RestrictCarryForward")) = 0, False, True)
                                chkNetBookValueRetriction.Checked = If(IsDBNumberNull(.Item("NetBookValueRestriction")) = 0, False, True)

                                ' An empty type clears the combo text instead of calling ReturnID
                                ' with "".
                                If IsDBStrNull(.Item("NetBookValueRestrictionType")) <> "" Then
                                    cboNetBookValueRestriction.ReturnID(IsDBStrNull(.Item("NetBookValueRestrictionType")), "ParameterID")
                                Else
                                    cboNetBookValueRestriction.Text = ""
                                End If
                                ' The amount is shown even when the restriction is off, so a
                                ' stored 0 appears as a formatted zero.
                                numNetBookValueRestriction.Text = DrateTix.clsExtend.gf_NumBoxFormatNumber(IsDBNumberNull(.Item("NetBookValueRestrictionAmt")))

                                ' Disposal flag is read through IsDBBitNull.
                                chkIsDisposalItem.Checked = IsDBBitNull(.Item("IsDisposalItem"))
                                'End Redmine #1764: Add a NB Value Restriction on depreciation for R&D assets

                            End With
                        End If
                    End With
                End If

            End With

            ' The result of the call isn't checked. If the count query fails, the count stays 0
            ' and the financing lookup keeps its current state.
            iCountValidated = 0
            gf_Validate(sFinCode, iCountValidated)
            ' Disable the Type of Financing if the item is already referenced
            If iCountValidated > 0 Then
                ' Once other records refer to the item, its financing type can't be edited.
                ' Nothing here re-enables the lookup, so an unreferenced item keeps whatever
                ' Enabled state it already had.
                cboTypeofFinancing.Enabled = False
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
            gf_RetrieveRecord = False
        End Try

    End Function

    ''' <summary>
    ''' Checks the user group's right on the "MultiSetup" form key: the right to save when blnIsSave
    ''' is True, the right to delete otherwise. An exception yields False, denying the action.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean
        Try
            gf_ValidateUserSecurities = True
            If blnIsSave = True Then
                gf_ValidateUserSecurities = gf_ValidateAllowSaveForm("MultiSetup", UserGroupId)
            Else
                gf_ValidateUserSecurities = gf_ValidateAllowDeleteForm("MultiSetup", UserGroupId)
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False
        End Try
    End Function
End Class
