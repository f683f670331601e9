' Maintains capital-allowance item records in M_AR_CAItem for a setup form. It fills a summary
' grid and the lookup controls, and cascades asset type, main category, subcategory and asset item
' selections. It also validates input, including duplicate codes and descriptions, and saves or
' deletes through stored procedures. Each method reads and writes the form's controls passed in
' ByRef, and the only member state is a helper that reloads the category lookups. An empty
' sFinCode means a new record throughout, a nonempty one the key of an existing record. Saves and
' deletes write an audit trail entry first, and if that fails the stored procedure is not run.
Imports DrateTix
Imports FMergeUtilities
Imports FMergeControl
Imports FMergeWizard
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Data.SqlClient

''' <summary>
''' Derives from clsData. The parameterless overrides satisfy the base contract with empty bodies,
''' so they return the type's default (False or Nothing); the overloads that take form controls do
''' the work.
''' </summary>
Public Class clsMARCAItem
    Inherits clsData

    ''' <summary>
    ''' Used by the cascading overload of gf_IntializeForm and by gf_RetrieveRecord to rebuild the
    ''' main category list for the chosen asset type and the subcategory list for the chosen main
    ''' category.
    ''' </summary>
    Private pclsMARAssetRegister As New clsMARAssetRegister

    Public Overrides Function gf_DeleteRecord() As Boolean


    End Function

    Public Overrides Function gf_IntializeForm() As Boolean

    End Function

    Public Overrides Function gf_RetrieveRecord() As System.Data.DataSet


    End Function

    Public Overrides Function gf_SaveRecord() As Boolean


    End Function

    Public Overrides Function gf_Validate() As Boolean


    End Function

    ''' <summary>
    ''' The summary query inner-joins each CA item to its asset item and its capital allowance
    ''' class, so an item whose asset item or class row is missing does not appear in the grid. Rows
    ''' are limited to the current company and sorted by CA item code, then asset item code.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef dgvSummary As FMerge_DataGridView_Ext, ByRef cboAssetType As FMerge_LookUp, ByRef cboCAClass As FMerge_LookUp) As Boolean

        Dim sSQLCmd As String
        Dim dsData As DataSet

        Try
            'Retrieve summary of the existing records stored in database

            sSQLCmd = "SELECT Fin_AR_CAItem_Code, A.Code, A.Description, B.Code AS AssetItemCode, B.Description AS AssetItem, " & _
                   "C.Description AS CAClass FROM M_AR_CAItem A WITH (NOLOCK) INNER JOIN M_AR_AssetItem B WITH (NOLOCK) " & _
                   "ON A.Fin_AR_Item_Code = B.Fin_AR_Item_Code " & _
                   "     INNER JOIN M_AR_RateOfCapitalAllowance C WITH (NOLOCK) ON A.Fin_Class_Code = C.Fin_Class_Code " & _
                   "WHERE A.CompanyID = '" & gCompanyID & "' ORDER BY A.Code, B.Code"

            dsData = clsConnection.gf_ExecuteDataset(sSQLCmd)

            'Initialized the values on DataGridView component
            With dgvSummary.dgvData
                ' The grid binds to the first table, and the column settings below look columns up
                ' by the SELECT aliases, so renaming an alias in the query means renaming it here
                ' too. Otherwise the lookup by name fails and the catch block reports the error.
                .DataSource = dsData.Tables(0)
                .Refresh()

                'Hide specific columns and adjust settings
                .Columns("Fin_AR_CAItem_Code").Visible = False
                ' Headers and widths are applied after binding because the columns only exist once
                ' DataSource is set.
                .Columns("Code").HeaderText = "CA Item Code"
                .Columns("Description").HeaderText = "CA Item Description"
                .Columns("AssetItemCode").HeaderText = "Asset Item Code"
                .Columns("AssetItem").HeaderText = "Asset Item Description"
                .Columns("CAClass").HeaderText = "CA Class"

                .Columns("Code").Width = 110
                .Columns("Description").Width = 200
                .Columns("AssetItemCode").Width = 110
                .Columns("AssetItem").Width = 200
                .Columns("CAClass").Width = 70
            End With

            'Initialized the values in the lookup - Asset Type
            With cboAssetType
                ' The lookup receives its query as separate select, where and order-by parts, each
                ' scoped to the current company; only the list source is configured here and no
                ' value is selected.
                .ConnectionString = clsConnection.strConnection
                .SetQuerry = "SELECT Fin_AR_AssetType_Code, Code, Description FROM M_AR_AssetsType WITH (NOLOCK)"
                .WhereClause = "WHERE CompanyID = '" & gCompanyID & "'"
                .OrderBy = "ORDER BY Code"
                .ReturnValue = "Description"
            End With

            'Initialized the values in the lookup - Capital Allowance Class
            With cboCAClass
                ' Same setup as the asset type lookup, but drawing capital allowance classes from
                ' M_AR_RateOfCapitalAllowance.
                .ConnectionString = clsConnection.strConnection
                .SetQuerry = "SELECT Fin_Class_Code, Code, Description FROM M_AR_RateOfCapitalAllowance WITH (NOLOCK)"
                .WhereClause = "WHERE CompanyID = '" & gCompanyID & "'"
                .OrderBy = "ORDER BY Code"
                .ReturnValue = "Description"
            End With

        Catch Ex As Exception
            gclsError.gf_ErrorHandler(Ex, True)
        End Try

    End Function

    ''' <summary>
    ''' Limits the asset item lookup to the company's items whose TypeOfFinancingCode is 'FINTYPE2'.
    ''' With the filter checkbox checked, every such item is listed regardless of category. With it
    ''' unchecked, only items of the subcategory chosen in cboSubCat are listed.
    ''' </summary>
    Public Function gf_AssetItemNotFL(ByRef cboAssetItem As FMerge_LookUp, ByRef chkFilterOption As CheckBox, ByRef cboSubCat As FMerge_LookUp) As Boolean

        With cboAssetItem

            'Initialized the VALUES and SET parameters on FMerge_LookUp Component
            .ConnectionString = clsConnection.strConnection
            .SetQuerry = "SELECT Fin_AR_Item_Code, Code, Description FROM M_AR_AssetItem WITH (NOLOCK) "
            .WhereClause = "WHERE CompanyID = '" & gCompanyID & "' AND TypeOfFinancingCode = 'FINTYPE2'"
            If chkFilterOption.Checked = False Then
                ' Appends the chosen subcategory key, so a subcategory keyed 12 adds " AND
                ' Fin_AR_SubCategory_Code = '12'" to the where clause. The lookup must already
                ' have a selection for this to narrow the list.
                .WhereClause = .WhereClause & " AND Fin_AR_SubCategory_Code = '" & cboSubCat.Text("Fin_AR_SubCategory_Code") & "'"
            End If
            .OrderBy = "ORDER BY Code"
            .ReturnValue = "Description"

        End With

    End Function

    ''' <summary>
    ''' When the filter checkbox is checked, the user picks the asset item directly. This overload
    ''' then reads that item's asset type, main category and subcategory and selects them in the
    ''' three lookups, so the category fields match the item without the cascade.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef cboAssetItem As FMerge_LookUp, ByRef chkFilterOption As CheckBox, ByRef cboAssetType As FMerge_LookUp, ByRef cboMainCat As FMerge_LookUp, _
                                     ByRef cboSubCat As FMerge_LookUp) As Boolean

        Dim dsData As New DataSet
        Dim sSQLCmd As String

        ' Any exception here is caught without a message. The lookups keep whatever was set before
        ' the failure, and the function returns its default.
        Try
            'Initialized the values on Lookup component
            sSQLCmd = "SELECT Fin_AR_AssetType_Code, C.Fin_AR_MainCategory_Code, B.Fin_AR_SubCategory_Code FROM M_AR_AssetItem A WITH (NOLOCK) " & _
                     "INNER JOIN M_AR_SubCategory B WITH (NOLOCK) ON " & _
                     "     A.Fin_AR_SubCategory_Code = B.Fin_AR_SubCategory_Code " & _
                     "     INNER JOIN M_AR_MainCategory C WITH (NOLOCK) ON B.Fin_AR_MainCategory_Code = C.Fin_AR_MainCategory_Code " & _
                     "WHERE A.CompanyID = '" & gCompanyID & "' AND A.Fin_AR_Item_Code = '" & Replace(cboAssetItem.Text("Fin_AR_Item_Code"), "'", "''") & "'"

            dsData = clsConnection.gf_ExecuteDataset(sSQLCmd)

            With dsData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' With the checkbox unchecked, the categories were chosen through the
                            ' cascade before the item list was built, so they are left as they
                            ' are.
                            If chkFilterOption.Checked = True Then

                                'Automatically select the values from the lookup component 
                                cboAssetType.ReturnID(.Rows(0)("Fin_AR_AssetType_Code"), "Fin_AR_AssetType_Code")

                                ' The order matters: after the asset type is selected, the main
                                ' category list is rebuilt for that type and only then is the main
                                ' category selected. The same holds for subcategory, so each
                                ' ReturnID searches a list built for the parent just chosen.
                                pclsMARAssetRegister.gf_MainCat(cboAssetType, cboMainCat)
                                cboMainCat.ReturnID(.Rows(0)("Fin_AR_MainCategory_Code"), "Fin_AR_MainCategory_Code")

                                pclsMARAssetRegister.gf_SubCat(cboMainCat, cboSubCat)
                                cboSubCat.ReturnID(.Rows(0)("Fin_AR_SubCategory_Code"), "Fin_AR_SubCategory_Code")
                            End If
                        End If
                    End With
                End If
            End With
        Catch Ex As Exception
        End Try

    End Function

    ''' <summary>
    ''' Checks the form in a fixed order and stops at the first failure. The failing control gets an
    ''' ErrorProvider mark, or a message box is shown, and the result is False. Duplicate checks
    ''' exclude the record keyed by sFinCode, so saving an unchanged existing record does not flag
    ''' its own code or description.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef ErrorProvider As ErrorProvider, ByRef chkFilterOption As CheckBox, ByRef cboType As FMerge_LookUp, ByRef cboMainCat As FMerge_LookUp, ByRef cboSubCat As FMerge_LookUp, ByRef cboAssetItem As FMerge_LookUp, _
                      ByRef txtCode As DrateTix.FMerge_TextBox, ByRef txtDescription As DrateTix.FMerge_TextBox, ByRef cboCAClass As FMerge_LookUp, ByRef sFinCode As String) As Boolean
        Try
            'Initialized the value to true of the objected name gf_Validate
            gf_Validate = True

            ' Clears marks from an earlier attempt. The nested duplicate checks clear again, but
            ' any earlier failure has already left through Exit Try, so no mark set here is lost.
            ErrorProvider.Clear()

            'If no AR profile
            If clsExtended.gf_DetermineIsARProfileExists() = False Then
                ' A missing AR profile is reported as a message box rather than on a control, and
                ' no further checks run.
                gclsError.gf_ErrorHandler("NoARProfile", MessageBoxButtons.OK, MessageBoxIcon.Error, True)
                gf_Validate = False
                Exit Try
            End If

            ' When the filter is checked, the category lookups are filled from the chosen asset
            ' item, so they are only required when the user navigates by category.
            If chkFilterOption.Checked = False Then
                'Function to validate AR Asset Type
                If cboType.Text.Trim = "" Then
                    ErrorProvider.SetError(cboType, clsError.resourcesError.GetString("InvARAssetType"))
                    gf_Validate = False
                    Exit Try
                End If

                'Function to validate AR Main Category
                If cboMainCat.Text.Trim = "" Then
                    ErrorProvider.SetError(cboMainCat, clsError.resourcesError.GetString("InvalidMainCatDesc"))
                    gf_Validate = False
                    Exit Try
                End If

                'Function to validate AR Sub Category
                If cboSubCat.Text.Trim = "" Then
                    ErrorProvider.SetError(cboSubCat, clsError.resourcesError.GetString("InvalidSubCatDesc"))
                    gf_Validate = False
                    Exit Try
                End If

            End If

            'Function to validate AR Asset Item
            If cboAssetItem.Text.Trim = "" Then
                ErrorProvider.SetError(cboAssetItem, clsError.resourcesError.GetString("InvalidAssetItemDesc"))
                gf_Validate = False
                Exit Try
            End If

            'Function to check if validated fields is empty or NULL
            If txtCode.Text.Trim = "" Then
                ErrorProvider.SetError(txtCode, clsError.resourcesError.GetString("InvalidCode"))
                gf_Validate = False
                Exit Try
            ElseIf txtDescription.Text.Trim = "" Then
                ErrorProvider.SetError(txtDescription, clsError.resourcesError.GetString("InvalidDesc"))
                gf_Validate = False
                Exit Try
            End If

            'Function to validate if there is space from the text entered in the Code fields
            If txtCode.Text.Contains(" ") = True Then
                ErrorProvider.SetError(txtCode, clsError.resourcesError.GetString("CodeWithSpace"))
                gf_Validate = False
                Exit Try
            End If

            'Function to validate if the value entered have a redundant value in the database for the validated fields
            'Code field
            If gf_Validate(ErrorProvider, 0, txtCode, sFinCode) = False Then
                gf_Validate = False
                Exit Try
            End If

            'Description Field
            If gf_Validate(ErrorProvider, 1, txtDescription, sFinCode) = False Then
                gf_Validate = False
                Exit Try
            End If

            ' The CA class is checked last, so an empty class is reported only after every other
            ' field, including the database duplicate checks, has passed.
            If cboCAClass.Text.Trim = "" Then
                ErrorProvider.SetError(cboCAClass, clsError.resourcesError.GetString("InvARCAClass"))
                gf_Validate = False
                Exit Try
            End If

        Catch Ex As Exception
            ' An exception during validation is reported and treated as a failed validation, so
            ' the caller does not save.
            gclsError.gf_ErrorHandler(Ex, False)
            gf_Validate = False
        End Try

    End Function

    '''<summary>Check redundancy of inputted Code for AR Asset Register</summary>
    Private Overloads Function gf_Validate(ByRef ErrorProvider As ErrorProvider, ByRef iType As Integer, ByRef txtValidatedObj As DrateTix.FMerge_TextBox, ByRef sFinCode As String) As Boolean
        ' Looks for another row of the same company in M_AR_CAItem with the same trimmed value.
        ' Apostrophes are doubled before the value is placed in the SQL text, so O'Neil is matched
        ' as 'O''Neil'. Any returned row counts as a duplicate.
        Dim sSQLCmd As String
        Dim sValue As String
        Dim dsRes As DataSet
        Dim sError As String

        Try
            'Initialized the error provider to clear any value
            ErrorProvider.Clear()

            gf_Validate = True

            dsRes = New DataSet

            'Set the value of the field entered
            sValue = txtValidatedObj.Text.Trim

            'double apostrophe to allow apostrope on description
            sValue = sValue.Replace("'", "''")

            'Build the query based on the parameters
            sSQLCmd = "SELECT * FROM M_AR_CAItem WITH (NOLOCK) WHERE CompanyID='" & gCompanyID & "' AND "

            ' Any iType other than 0 checks Description.
            If iType = 0 Then
                'Build the query that will check if the object data already exists for code field
                sSQLCmd = sSQLCmd & "Code = '" & sValue & "'"
            Else
                'Build the query that will check if the object data already exists for description field
                sSQLCmd = sSQLCmd & "Description = '" & sValue & "'"
            End If

            ' In edit mode the record's own key is excluded, so keeping its existing code or
            ' description is not seen as a duplicate.
            If sFinCode <> "" Then
                'Add the condition to the query in EDIT mode
                sSQLCmd = sSQLCmd & " AND Fin_AR_CAItem_Code <> '" & Replace(sFinCode, "'", "''") & "'"
            End If

            'Execute the query 
            dsRes = clsConnection.gf_ExecuteDataset(sSQLCmd)

            'Validate if the record retrieved has data, the query return with a record, data duplication.
            With dsRes
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            sError = ""
                            ' The resource key matches the column checked, so the message names
                            ' code or description accordingly.
                            If iType = 0 Then
                                sError = "RedundantName"
                            Else
                                sError = "redundantDescription"
                            End If
                            ErrorProvider.SetError(txtValidatedObj, clsError.resourcesError.GetString(sError))
                            gf_Validate = False
                            Exit Try
                        End If
                    End With
                End If
            End With
        Catch Ex As Exception
            gclsError.gf_ErrorHandler(Ex, False)
            gf_Validate = False
        End Try
    End Function

    ''' <summary>
    ''' Pre-check before deleting. It returns False when no record key is given, when the count
    ''' procedure fails, or when the count is above zero; in the last case the MainCategoryUsed
    ''' message is shown.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef sFinCode As String) As Boolean
        Dim iCountValidated As Integer

        Try
            'Initialized function to be true
            gf_Validate = True

            'Function for close button 
            If sFinCode = "" Then
                gf_Validate = False
                Exit Try
            End If

            iCountValidated = 0
            ' If the count procedure fails or returns no count, the check fails.
            If gf_Validate(sFinCode, iCountValidated) = False Then
                gf_Validate = False
                Exit Try
            End If

            If iCountValidated > 0 Then
                gclsError.gf_ErrorHandler("MainCategoryUsed", MessageBoxButtons.OK, MessageBoxIcon.Error, True)
                gf_Validate = False
                Exit Try
            End If

        Catch Ex As Exception
            gclsError.gf_ErrorHandler(Ex, False)
            gf_Validate = False
        End Try


    End Function

    ''' <summary>
    ''' Runs Finproc_M_AR_CAItemDeleteValidated with the item key and company as Int parameters and
    ''' returns the procedure's output count through iCountValidated. The string key is converted
    ''' when the command executes, so a non-numeric key raises an exception and the result is False.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef sFinCode As String, ByRef iCountValidated As Integer) As Boolean
        Dim dsCountValidated As DataSet
        Dim paramFinCode As SqlParameter
        Dim paramCompanyID As SqlParameter
        Dim paramCountValidated As SqlParameter
        Dim sStoredProcedures As String


        Try
            gf_Validate = True

            dsCountValidated = New DataSet

            sStoredProcedures = "Finproc_M_AR_CAItemDeleteValidated"

            paramFinCode = New SqlParameter("@Fin_AR_CAItem_Code", System.Data.SqlDbType.Int)
            paramCompanyID = New SqlParameter("@CompanyID", System.Data.SqlDbType.Int)
            paramCountValidated = New SqlParameter("@iCountValidated", System.Data.SqlDbType.Int)

            paramFinCode.Value = sFinCode
            paramCompanyID.Value = gCompanyID
            paramCountValidated.Direction = ParameterDirection.Output

            'execute stored procedure
            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sStoredProcedures, paramFinCode, paramCompanyID, paramCountValidated)

            ' If the procedure leaves the output NULL, CInt of DBNull throws, the catch reports it
            ' and the check fails.
            iCountValidated = CInt(paramCountValidated.Value)

        Catch Ex As Exception
            gclsError.gf_ErrorHandler(Ex, False)
            gf_Validate = False
        End Try


    End Function

    ''' <summary>
    ''' Inserts when sFinCode is empty, otherwise updates that record. Both procedures receive the
    ''' same parameter list in the same order. The last slot is an output on insert and carries the
    ''' record key as an input on update.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef sFinCode As String, ByRef txtCode As DrateTix.FMerge_TextBox, ByRef txtDescription As DrateTix.FMerge_TextBox, ByRef cboAssetItem As FMerge_LookUp, ByRef cboCAClass As FMerge_LookUp, _
                                  ByRef dtDate As DateTimePicker, ByRef chkAARateFactor As CheckBox, ByRef chkIsDisposalItem As CheckBox, ByRef sFormName As String) As Boolean

        Dim sMode As String
        Dim sStoredProcedures As String
        Dim sRemarks As String
        Dim sOldCode As String
        Dim paramCode As SqlParameter
        Dim paramDescription, paramAssetItemCode As SqlParameter
        Dim paramDateOfPurchase, paramCAClassCode As SqlParameter
        Dim paramAnnualAllowanceRateFact As SqlParameter
        Dim paramCompanyID As SqlParameter
        Dim paramReturnCode As SqlParameter
        Dim paramIsDisposalItem As SqlParameter


        Try

            gf_SaveRecord = True

            sMode = ""
            sRemarks = ""
            sOldCode = ""

            'Initialized the parameters
            paramCompanyID = New SqlParameter("@CompanyID", System.Data.SqlDbType.Int)
            paramCode = New SqlParameter("@Code", System.Data.SqlDbType.NVarChar, 20)
            paramDescription = New SqlParameter("@Description", System.Data.SqlDbType.NVarChar, 100)
            paramAssetItemCode = New SqlParameter("@Fin_AR_Item_Code", System.Data.SqlDbType.Int)
            paramDateOfPurchase = New SqlParameter("@DateOfPurchase", System.Data.SqlDbType.DateTime)
            paramCAClassCode = New SqlParameter("@Fin_Class_Code", SqlDbType.Int)
            paramAnnualAllowanceRateFact = New SqlParameter("@AnnualAllowanceRateFactor", SqlDbType.Bit)
            paramIsDisposalItem = New SqlParameter("@IsDisposalItem", SqlDbType.Bit)
            paramReturnCode = New SqlParameter("@Fin_AR_M_ReturnCode", SqlDbType.Int)

            If sFinCode = "" Then
                'Insert Process
                sStoredProcedures = "Finproc_M_AR_CAItemInsert"
                ' On insert the final parameter is an output that starts at 0.
                paramReturnCode.Direction = ParameterDirection.Output
                paramReturnCode.Value = ""
                paramReturnCode.Value = 0
                sMode = "Insert"
            Else
                ' The stored code is read before the update so a rename can be written to the
                ' audit remark, for example from "A01" to "A02" giving: Code has been change from
                ' "A01" to "A02". If the read throws, the catch below aborts the save.
                sOldCode = gf_RetrieveExistingCode(sFinCode)

                If sOldCode <> txtCode.Text Then
                    sRemarks = "Code has been change from """ & sOldCode & """ to """ & txtCode.Text & """"
                End If

                'Update Process
                sStoredProcedures = "Finproc_M_AR_CAItemUpdate"

                ' Replaces the insert-time output parameter with an input named
                ' @Fin_AR_CAItem_Code holding the key, which fills the same last position in the
                ' call.
                paramReturnCode = New SqlParameter("@Fin_AR_CAItem_Code", System.Data.SqlDbType.Int)
                paramReturnCode.Value = sFinCode

                sMode = "Update"
            End If

            'Set value for the parameters
            paramCompanyID.Value = gCompanyID
            paramCode.Value = txtCode.Text
            paramDescription.Value = txtDescription.Text
            ' The asset item and CA class keys come from the selected rows of their lookups, so
            ' both must have a selection, which gf_Validate ensures.
            paramAssetItemCode.Value = cboAssetItem.Text("Fin_AR_Item_Code")
            paramDateOfPurchase.Value = dtDate.Value
            paramCAClassCode.Value = cboCAClass.Text("Fin_Class_Code")
            paramAnnualAllowanceRateFact.Value = chkAARateFactor.Checked
            paramIsDisposalItem.Value = chkIsDisposalItem.Checked
            'Function to insert audit trail record
            If clsExtended.gf_AuditTrialInsert(sFormName, _
                                    "", "", "", _
                                   "", "", _
                                   paramCode.Value, _
                                   "", "", "", "", "", _
                                   sRemarks, sMode, False) = False Then
                ' The audit entry is written before the procedure runs. If writing it fails, the
                ' result is False and the stored procedure is never called.
                gf_SaveRecord = False
                Exit Try
            End If

            'execute store procedure
            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, _
                                                    sStoredProcedures, _
                                                    paramCompanyID, _
                                                    paramCode, _
                                                    paramDescription, _
                                                    paramAssetItemCode, _
                                                    paramDateOfPurchase, _
                                                    paramCAClassCode, _
                                                    paramAnnualAllowanceRateFact, paramIsDisposalItem, _
                                                    paramReturnCode)

        Catch Ex As Exception
            ' Any failure while building parameters, auditing or running the procedure is reported
            ' and returns False.
            gclsError.gf_ErrorHandler(Ex, True)
            gf_SaveRecord = False
        End Try


    End Function

    ''' <summary>
    ''' Retrieve the existing Code from the database
    ''' </summary>
    ''' <returns>Returns the Old Code value</returns>
    Private Function gf_RetrieveExistingCode(ByRef sFinCode As String) As String
        ' Returns the Code of the company's record with the given key, or an empty string when no
        ' row matches. Exceptions are rethrown so the calling save or delete handler reports them
        ' and stops.
        Dim sSQLCmd As String
        Dim dsCode As DataSet

        Try
            gf_RetrieveExistingCode = ""

            dsCode = New DataSet

            'Build the query to retrieve the Code
            sSQLCmd = "SELECT Code FROM M_AR_CAItem WITH (NOLOCK) WHERE CompanyID = '" & gCompanyID & "' AND Fin_AR_CAItem_Code = '" & Replace(sFinCode, "'", "''") & "'"

            'Execute the query to retrieve the value
            dsCode = clsConnection.gf_ExecuteDataset(sSQLCmd)
            With dsCode
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            gf_RetrieveExistingCode = .Rows(0)("Code")
                        End If
                    End With
                End If
            End With


        Catch Ex As Exception
            gf_RetrieveExistingCode = ""
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Deletes the record keyed by sFinCode after writing a Delete audit entry that records its
    ''' stored code. An empty key returns True without touching the database, so callers should run
    ''' the gf_Validate(sFinCode) pre-check first.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef sFinCode As String, ByRef sFormName As String) As Boolean
        Dim sStoreProcedures As String
        Dim sRemarks As String
        Dim paramFinCode As SqlParameter


        Try
            'Init sREMARKS to empty
            sRemarks = ""
            gf_DeleteRecord = True

            If sFinCode = "" Then
                Exit Try
            End If

            'Initialize parameters for delete procedure
            paramFinCode = New SqlParameter("@Fin_AR_CAItem_Code", System.Data.SqlDbType.Int)
            ' The stored code is read after the parameters are prepared, and it goes into the
            ' value slot of the audit entry rather than the remarks slot used by save.
            sStoreProcedures = "Finproc_M_AR_CAItemDelete"

            'Set value for parameters
            paramFinCode.Value = sFinCode

            '*** Original Value for AUDIT ***
            sRemarks = gf_RetrieveExistingCode(sFinCode)


            'Function to insert audit trail record
            If clsExtended.gf_AuditTrialInsert(sFormName, _
                                    "", "", "", "", "", _
                                   sRemarks, _
                                   "", "", "", "", "", "", _
                                   "Delete", False) = False Then
                ' If the audit write fails, the delete procedure is not run.
                gf_DeleteRecord = False
                Exit Try
            End If

            'execute stored procedure
            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sStoreProcedures, paramFinCode)

        Catch Ex As Exception
            ' Any exception, including one rethrown by gf_RetrieveExistingCode, is reported and
            ' the delete returns False.
            gf_DeleteRecord = False
            gclsError.gf_ErrorHandler(Ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Loads one record by its key into the form. The asset item's subcategory, main category and
    ''' asset type come from the joined tables, not from the CA item row. If no row matches, the
    ''' controls are left unchanged and the result is still True.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, ByRef cboAssetType As FMerge_LookUp, ByRef cboMainCat As FMerge_LookUp, ByRef cboSubCat As FMerge_LookUp, ByRef cboAssetItem As FMerge_LookUp, ByRef chkFilterOption As CheckBox, ByRef txtCode As DrateTix.FMerge_TextBox, _
                                      ByRef txtDescription As DrateTix.FMerge_TextBox, ByRef dtDate As DateTimePicker, ByRef cboCAClass As FMerge_LookUp, ByRef chkAARateFactor As CheckBox, ByRef chkIsDisposalItem As CheckBox) As Boolean
        Dim sSQLCmd As String
        Dim dsResult As DataSet

        Try
            gf_RetrieveRecord = True

            dsResult = New DataSet

            'Build the Query
            sSQLCmd = "SELECT A.Code, A.Description, Fin_AR_AssetType_Code, D.Fin_AR_MainCategory_Code, C.Fin_AR_SubCategory_Code, " & _
                      "       B.Fin_AR_Item_Code, DateOfPurchase, Fin_Class_Code, AnnualAllowanceRateFactor, A.IsDisposalItem " & _
                      "FROM M_AR_CAItem A WITH (NOLOCK) INNER JOIN M_AR_AssetItem B WITH (NOLOCK) ON A.Fin_AR_Item_Code = B.Fin_AR_Item_Code " & _
                      "     INNER JOIN M_AR_SubCategory C WITH (NOLOCK) ON B.Fin_AR_SubCategory_Code = C.Fin_AR_SubCategory_Code " & _
                      "     INNER JOIN M_AR_MainCategory D WITH (NOLOCK) ON C.Fin_AR_MainCategory_Code = D.Fin_AR_MainCategory_Code " & _
                      "WHERE Fin_AR_CAItem_Code = '" & Replace(sFinCode, "'", "''") & "'"
            'Execute the Query
            dsResult = clsConnection.gf_ExecuteDataset(sSQLCmd)
            With dsResult
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then

                            ' The cascade runs parent first: select type, rebuild and select main
                            ' category, rebuild and select subcategory. Only then is the asset
                            ' item list built, because with the filter unchecked it is narrowed by
                            ' the subcategory just selected.
                            cboAssetType.ReturnID(clsExtended.IsDBStrNull(.Rows(0)("Fin_AR_AssetType_Code")), "Fin_AR_AssetType_Code")

                            pclsMARAssetRegister.gf_MainCat(cboAssetType, cboMainCat)
                            cboMainCat.ReturnID(clsExtended.IsDBStrNull(.Rows(0)("Fin_AR_MainCategory_Code")), "Fin_AR_MainCategory_Code")

                            pclsMARAssetRegister.gf_SubCat(cboMainCat, cboSubCat)
                            cboSubCat.ReturnID(clsExtended.IsDBStrNull(.Rows(0)("Fin_AR_SubCategory_Code")), "Fin_AR_SubCategory_Code")

                            'Function to get the Asset Item
                            gf_AssetItemNotFL(cboAssetItem, chkFilterOption, cboSubCat)
                            ' The item must be selected after gf_AssetItemNotFL rebuilds the list,
                            ' or ReturnID would search the previous list.
                            cboAssetItem.ReturnID(clsExtended.IsDBStrNull(.Rows(0)("Fin_AR_Item_Code")), "Fin_AR_Item_Code")

                            txtCode.Text = clsExtended.IsDBStrNull(.Rows(0)("Code"))
                            txtDescription.Text = clsExtended.IsDBStrNull(.Rows(0)("Description"))
                            dtDate.Value = CDate(clsExtended.IsDBStrNull(.Rows(0)("DateOfPurchase")))

                            ' The class key is read as a number and converted to a string because
                            ' ReturnID is given string keys elsewhere.
                            cboCAClass.ReturnID(CStr(clsExtended.IsDBNumberNull(.Rows(0)("Fin_Class_Code"))), "Fin_Class_Code")

                            chkAARateFactor.Checked = clsExtended.IsDBBitNull(.Rows(0)("AnnualAllowanceRateFactor"))

                            chkIsDisposalItem.Checked = clsExtended.IsDBBitNull(.Rows(0)("IsDisposalItem"))

                        End If
                    End With
                End If
            End With

        Catch Ex As Exception
            gclsError.gf_ErrorHandler(Ex, True)
            gf_RetrieveRecord = False
        End Try

    End Function

    ''' <summary>
    ''' When blnIsSave is True, checks the current user group's save permission for the "MultiSetup"
    ''' form; otherwise it checks the delete permission. An exception is reported and treated as no
    ''' permission.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean
        Try
            gf_ValidateUserSecurities = True

            If blnIsSave Then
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
