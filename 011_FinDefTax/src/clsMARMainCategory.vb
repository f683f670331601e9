' Maintains the accounts-receivable main-category master list, where each category belongs to the
' current company (gCompanyID) and is linked to one asset type. The form-facing overloads fill a
' summary grid and an asset-type lookup, validate input for blanks, spaces and duplicates, load
' one record into the controls, and save or delete through stored procedures. Save and delete both
' write an audit-trail entry first and return False without running the procedure if that insert
' fails. Throughout, an empty internal key string stands for a new record: save inserts, delete
' does nothing, and the duplicate checks compare against every row.
Imports System.Data.SqlClient
Public Class clsMARMainCategory
    Inherits clsData

    ''' <summary>
    ''' The body is empty, so this returns False, the Boolean default; the overload taking a key and
    ''' form name does the deletion.
    ''' </summary>
    Public Overrides Function gf_DeleteRecord() As Boolean

    End Function

    Public Overrides Function gf_IntializeForm() As Boolean

    End Function

    ''' <summary>
    ''' The body is empty, so this returns Nothing; the overload that fills controls does the
    ''' loading.
    ''' </summary>
    Public Overrides Function gf_RetrieveRecord() As System.Data.DataSet

    End Function

    Public Overrides Function gf_SaveRecord() As Boolean

    End Function

    Public Overrides Function gf_Validate() As Boolean

    End Function

    ''' <summary>
    ''' Binds every main category of the current company, joined to its asset type, into the grid,
    ''' then points the lookup at that company's asset types. Because of the inner join, a category
    ''' whose asset type code matches no asset type row is not listed.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef dgvSummary As DrateTix.FMerge_DataGridView_Ext, ByRef cboType As DrateTix.FMerge_LookUp) As Boolean
        Try
            Dim dsTemp As DataSet
            Dim sSQLCmd As String
            sSQLCmd = "SELECT Fin_AR_MainCategory_Code, A.Code, A.Description, B.Code AS AssetCode, B.Description AS AssetType " & _
                    "FROM M_AR_MainCategory A WITH (NOLOCK) " & _
                    "INNER JOIN M_AR_AssetsType B WITH (NOLOCK) ON " & _
                    "     A.Fin_AR_AssetType_Code = B.Fin_AR_AssetType_Code " & _
                    "WHERE A.CompanyID = '" & gCompanyID & "'" & vbTab & _
                    "ORDER BY A.Code, B.Code"
            dsTemp = clsConnection.gf_ExecuteDataset(sSQLCmd)
            With dgvSummary.dgvData
                .DataSource = dsTemp.Tables(0)
                .Refresh()
                ' The internal key column stays in the bound table but is hidden from view.
                .Columns("Fin_AR_MainCategory_Code").Visible = False
                .Columns("Code").HeaderText = "Main-Cate Code"
                .Columns("Code").Width = 130
                .Columns("Description").HeaderText = "Main Category Description"
                .Columns("Description").Width = 200
                .Columns("AssetCode").HeaderText = "Asset Type Code"
                .Columns("AssetCode").Width = 130
                .Columns("AssetType").HeaderText = "Asset Type Description"
                .Columns("AssetType").Width = 200
            End With
            ' The lookup is given its connection and the query split into select, where and order
            ' parts, limited to the current company's asset types and sorted by code.
            With cboType
                .ConnectionString = clsConnection.strConnection
                .SetQuerry = "SELECT Fin_AR_AssetType_Code, Code, Description FROM M_AR_AssetsType WITH (NOLOCK)"
                .WhereClause = "WHERE CompanyID = '" & gCompanyID & "'"
                .OrderBy = "ORDER BY Code"
                .ReturnValue = "Description"
            End With
        Catch ex As System.Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Runs the checks in a fixed order and stops at the first failure, marking only the offending
    ''' control. Pass an empty sFinMainCategoryCode for a new record; for an existing one the key
    ''' keeps the record from matching itself, so editing key 5 with its code "BLD" unchanged is not
    ''' flagged as a duplicate.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef ErrorProvider As System.Windows.Forms.ErrorProvider, ByRef txtMainCategoryCode As DrateTix.FMerge_TextBox, ByRef txtDescription As DrateTix.FMerge_TextBox, ByRef cboType As DrateTix.FMerge_LookUp, ByRef sFinMainCategoryCode As String) As Boolean
        Dim sTemp As String
        Try
            ErrorProvider.Clear()
            ' Starting at True means the function returns True once every check below has passed.
            gf_Validate = True
            If txtMainCategoryCode.Text.Trim = "" Then
                ErrorProvider.SetError(txtMainCategoryCode, clsError.resourcesError.GetString("InvalidCode"))
                Return False
            End If
            If txtDescription.Text.Trim = "" Then
                ErrorProvider.SetError(txtDescription, clsError.resourcesError.GetString("InvalidDesc"))
                Return False
            End If
            If cboType.Text.Trim = "" Then
                ErrorProvider.SetError(cboType, clsError.resourcesError.GetString("InvARAssetType"))
                Return False
            End If
            ' The space check uses the untrimmed text, so " BLD" passes the blank check above but
            ' fails here, as does "B LD".
            sTemp = txtMainCategoryCode.Text
            If sTemp.Contains(" ") Then
                ErrorProvider.SetError(txtMainCategoryCode, clsError.resourcesError.GetString("CodeWithSpace"))
                Return False
            End If
            ' The duplicate check for the code runs before the description check, so only the code
            ' error shows when both are duplicated.
            If Not gf_Validate(ErrorProvider, 0, txtMainCategoryCode, sFinMainCategoryCode) Then
                Return False
            End If
            If Not gf_Validate(ErrorProvider, 1, txtDescription, sFinMainCategoryCode) Then
                Return False
            End If
        Catch ex As System.Exception
            gclsError.gf_ErrorHandler(ex, False)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Checks one field for a duplicate within the company: iType 0 compares Code, any other value
    ''' compares Description. Returns False and marks the control when any row matches.
    ''' </summary>
    Private Overloads Function gf_Validate(ByRef ErrorProvider As System.Windows.Forms.ErrorProvider, ByRef iType As Integer, ByRef txtValidatedObj As DrateTix.FMerge_TextBox, ByRef sFinCode As String) As Boolean
        Dim dsTemp As DataSet
        Dim sSQLCmd As String
        Dim sValue As String
        Dim sField As String
        Try
            ErrorProvider.Clear()
            gf_Validate = True

            dsTemp = New DataSet
            sValue = txtValidatedObj.Text.Trim
            ' Doubling single quotes keeps the value one SQL literal, so A'B becomes 'A''B' and is
            ' compared as A'B.
            sValue = sValue.Replace("'", "''")
            sSQLCmd = "SELECT * FROM M_AR_MainCategory WITH (NOLOCK) WHERE CompanyID='" & gCompanyID & "' AND "
            If iType = 0 Then
                sSQLCmd = sSQLCmd & "Code = '" & sValue & "'"
            Else
                sSQLCmd = sSQLCmd & "Description = '" & sValue & "'"
            End If
            ' With a key given, the record being edited is left out of the search.
            If sFinCode <> "" Then
                sSQLCmd = sSQLCmd & " AND Fin_AR_MainCategory_Code <> '" & Replace(sFinCode, "'", "''") & "'"
            End If
            dsTemp = clsConnection.gf_ExecuteDataset(sSQLCmd)
            With dsTemp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            sField = ""
                            ' The resource key of the message follows the field that was checked.
                            If iType = 0 Then sField = "RedundantName" Else sField = "redundantDescription"
                            ErrorProvider.SetError(txtValidatedObj, clsError.resourcesError.GetString(sField))
                            Return False
                        End If
                    End With
                End If
            End With
            Return gf_Validate
        Catch ex As System.Exception
            gclsError.gf_ErrorHandler(ex, False)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns False for an empty key, and also after showing the MainCategoryUsed message when any
    ''' sub-category row of the current company refers to this main category. Otherwise it returns
    ''' True.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef sFinMainCategoryCode As String) As Boolean
        Dim dsTemp As DataSet
        Dim sSQLCmd As String
        Try
            gf_Validate = True
            If sFinMainCategoryCode = "" Then
                Return False
            End If
            dsTemp = New DataSet
            sSQLCmd = "SELECT * FROM M_AR_SubCategory WITH (NOLOCK) WHERE CompanyID = '" & gCompanyID & _
                        "' AND Fin_AR_MainCategory_Code = '" & Replace(sFinMainCategoryCode, "'", "''") & "'"
            dsTemp = clsConnection.gf_ExecuteDataset(sSQLCmd)
            With dsTemp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            gclsError.gf_ErrorHandler("MainCategoryUsed", MessageBoxButtons.OK, MessageBoxIcon.Stop, True)
                            Return False
                        End If
                    End With
                End If
            End With
        Catch ex As System.Exception
            gclsError.gf_ErrorHandler(ex, False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' An empty key inserts and a non-empty key updates; both procedures get the parameters in the
    ''' order company, code, description, asset type and key. For an update, an audit remark notes a
    ''' changed code: old "BLD" and new "BLDG" give Code has been change from "BLD" to "BLDG".
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef sFinMainCategoryCode As String, ByRef txtMainCategoryCode As DrateTix.FMerge_TextBox, _
                                 ByRef txtDescription As DrateTix.FMerge_TextBox, ByRef cboType As DrateTix.FMerge_LookUp, _
                                 ByRef sFormName As String) As Boolean
        Dim prmCompanyID As SqlParameter
        Dim prmExistingCode As SqlParameter
        Dim prmDescription As SqlParameter
        Dim prmType As SqlParameter
        Dim prmFinCode As SqlParameter
        Dim sAction As String
        Dim sStoreProcedureName As String
        Dim sRemark As String
        Dim sOldCode As String
        Try
            sAction = ""
            sRemark = ""
            sOldCode = ""
            prmCompanyID = New SqlParameter("@CompanyID", SqlDbType.Int)
            prmExistingCode = New SqlParameter("@Code", SqlDbType.NVarChar, 20)
            prmDescription = New SqlParameter("@Description", SqlDbType.NVarChar, 100)
            prmType = New SqlParameter("@Fin_AR_AssetType_Code", SqlDbType.Int)
            prmFinCode = New SqlParameter("@Fin_AR_M_ReturnCode", SqlDbType.Int)

            If sFinMainCategoryCode = "" Then
                sStoreProcedureName = "Finproc_M_AR_MainCategoryInsert"
                ' On insert the key parameter is an output named @Fin_AR_M_ReturnCode, and the
                ' value given here goes in only as its start value.
                prmFinCode.Direction = ParameterDirection.Output
                prmFinCode.Value = ""
                prmFinCode.Value = 0
                sAction = "Insert"
            Else
                'check if code is change
                sOldCode = gf_RetrieveExistingCode(sFinMainCategoryCode)
                ' The stored code is compared with the raw text box, so adding a trailing space
                ' also counts as a change.
                If sOldCode <> txtMainCategoryCode.Text Then
                    sRemark = "Code has been change from """ & sOldCode & """ to """ & txtMainCategoryCode.Text & """"
                End If

                sStoreProcedureName = "Finproc_M_AR_MainCategoryUpdate"
                ' The update replaces the key parameter with one named @Fin_AR_MainCategory_Code.
                ' The string key is held in an Int parameter, so it must hold a whole number for
                ' the call to run.
                prmFinCode = New SqlParameter("@Fin_AR_MainCategory_Code", SqlDbType.Int)
                prmFinCode.Value = sFinMainCategoryCode
                sAction = "Update"
            End If
            prmCompanyID.Value = gCompanyID
            prmExistingCode.Value = txtMainCategoryCode.Text
            prmDescription.Value = txtDescription.Text
            ' Reads the asset-type key column from the lookup, not the description it shows.
            prmType.Value = cboType.Text("Fin_AR_AssetType_Code")

            'save audit trial
            If Not clsExtended.gf_AuditTrialInsert(sFormName, "", "", "", "", "", prmExistingCode.Value, "", "", "", "", "", sRemark, sAction, False) Then
                Return False
            End If

            ' This runs only after the audit entry is written, so a failed audit insert leaves the
            ' record unchanged.
            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sStoreProcedureName, prmCompanyID, prmExistingCode, prmDescription, prmType, prmFinCode)
            Return True
        Catch ex As System.Exception
            ' The error is reported, and the function then returns its default value of False.
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' This returns "" when no row matches. An error is passed on to the caller.
    ''' </summary>
    Private Function gf_RetrieveExistingCode(ByRef sFinCode As String) As String
        Dim dsTemp As DataSet
        Dim sSQLCmd As String
        Try
            gf_RetrieveExistingCode = ""
            dsTemp = New DataSet
            sSQLCmd = "SELECT Code FROM M_AR_MainCategory WITH (NOLOCK) WHERE CompanyID = '" & gCompanyID & _
                        "' AND Fin_AR_MainCategory_Code = '" & Replace(sFinCode, "'", "''") & "'"
            dsTemp = clsConnection.gf_ExecuteDataset(sSQLCmd)

            With dsTemp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' Only the first matching row is used; the key together with the
                            ' company should pick out one row.
                            gf_RetrieveExistingCode = .Rows(0).Item("Code")
                        End If
                    End With
                End If
            End With
        Catch ex As System.Exception
            gf_RetrieveExistingCode = ""
            Throw
        End Try
    End Function


    ''' <summary>
    ''' An empty key returns True with nothing deleted and no audit entry. Otherwise the code is
    ''' read before the delete, because the row is gone afterwards and the audit entry records that
    ''' code.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef sFinMainCategoryCode As String, ByRef sFormName As String) As Boolean
        Dim prmFinCode As SqlParameter
        Dim sStoreProcedureName As String
        Dim sCode As String
        Try
            sCode = ""
            gf_DeleteRecord = True
            If sFinMainCategoryCode = "" Then Exit Function
            prmFinCode = New SqlParameter("@Fin_AR_MainCategory_Code", SqlDbType.Int)
            sStoreProcedureName = "Finproc_M_AR_MainCategoryDelete"
            prmFinCode.Value = sFinMainCategoryCode
            ' If this lookup throws, the rethrown exception lands in the catch below, which
            ' reports it and returns False before any audit entry or delete.
            sCode = gf_RetrieveExistingCode(sFinMainCategoryCode)

            'save audit trial
            If Not clsExtended.gf_AuditTrialInsert(sFormName, "", "", "", "", "", sCode, "", "", "", "", "", "", "Delete", False) Then
                Return False
            End If
            ' Only the key is passed to the delete procedure, not the company ID.
            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sStoreProcedureName, prmFinCode)

        Catch ex As System.Exception
            gf_DeleteRecord = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Fills the controls from the row with the given key in the current company. If no row
    ''' matches, the controls keep their contents and the function still returns True.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinMainCategoryCode As String, ByRef txtMainCategoryCode As DrateTix.FMerge_TextBox, _
                                     ByRef txtDescription As DrateTix.FMerge_TextBox, ByRef cboType As DrateTix.FMerge_LookUp) As Boolean
        Dim dsTemp As DataSet
        Dim sSQLCmd As String
        Try
            gf_RetrieveRecord = True
            dsTemp = New DataSet
            sSQLCmd = "SELECT * FROM M_AR_MainCategory WITH (NOLOCK) WHERE CompanyID = '" & gCompanyID & _
                        "' AND Fin_AR_MainCategory_Code = '" & Replace(sFinMainCategoryCode, "'", "''") & "'"
            dsTemp = clsConnection.gf_ExecuteDataset(sSQLCmd)
            With dsTemp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            With .Rows(0)
                                txtMainCategoryCode.Text = clsExtended.IsDBStrNull(.Item("Code"))
                                txtDescription.Text = clsExtended.IsDBStrNull(.Item("Description"))
                                ' The lookup is set by asset-type key column rather than by its
                                ' displayed text.
                                cboType.ReturnID(clsExtended.IsDBStrNull(.Item("Fin_AR_AssetType_Code")), "Fin_AR_AssetType_Code")
                            End With
                        End If
                    End With
                End If
            End With
        Catch ex As System.Exception
            gclsError.gf_ErrorHandler(ex, True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' True asks whether the user group may save, and False asks whether it may delete, both for
    ''' the form key "MultiSetup". Any exception is reported and gives False.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean
        Try
            gf_ValidateUserSecurities = True
            If blnIsSave Then
                gf_ValidateUserSecurities = gf_ValidateAllowSaveForm("MultiSetup", UserGroupId)
            Else
                gf_ValidateUserSecurities = gf_ValidateAllowDeleteForm("MultiSetup", UserGroupId)
            End If

        Catch ex As System.Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False
        End Try
    End Function

End Class
