' Manages the asset type master records of the current company. It fills the summary grid, checks
' code and description input against existing rows, loads one record into text boxes, and inserts,
' updates or deletes records through stored procedures. An empty sFinCode means a new record. A
' non-empty sFinCode identifies an existing row: it chooses update over insert, keeps a record
' from clashing with itself in the duplicate checks, and is the key for reading and deleting. Save
' and delete write an audit trail entry first and stop without touching the table when that entry
' fails.
Option Strict Off
Option Explicit On
Imports DrateTix
Public Class clsMARAssetType
    Inherits clsData
    ''' <summary>
    ''' The parameterless base overrides have no logic. The Boolean ones return the default False,
    ''' and gf_RetrieveRecord returns Nothing, so callers work through the overloads that take form
    ''' controls.
    ''' </summary>
    Public Overrides Function gf_DeleteRecord() As Boolean

    End Function

    Public Overrides Function gf_IntializeForm() As Boolean

    End Function

    Public Overrides Function gf_RetrieveRecord() As System.Data.DataSet
        Return Nothing
    End Function

    Public Overrides Function gf_SaveRecord() As Boolean

    End Function

    Public Overrides Function gf_Validate() As Boolean

    End Function

    ''' <summary>
    ''' Binds the grid straight to the query result, so the column names used below must match the
    ''' SELECT list or the Columns lookup throws. The key column is hidden but stays in each bound
    ''' row for selection code. On an exception the error is reported and the function returns the
    ''' default False.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef dgvSummary As FMerge_DataGridView_Ext) As Boolean
        Try
            Dim strSQL As String = "SELECT Fin_AR_AssetType_Code, Code, Description FROM M_AR_AssetsType WITH (NOLOCK) WHERE CompanyID = '" & gCompanyID & "' ORDER BY Code"
            Dim dsTemp As DataSet = clsConnection.gf_ExecuteDataset(strSQL)
            With dgvSummary.dgvData
                .DataSource = dsTemp.Tables(0)
                .Refresh()
                .Columns("Fin_AR_AssetType_Code").Visible = False
                .Columns("Code").HeaderText = "Asset Type Code"
                .Columns("Code").Width = 130
                .Columns("Description").HeaderText = "Asset Type Description"
                .Columns("Description").Width = 350
            End With
            gf_IntializeForm = True
        Catch ex As System.Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' The checks run in a fixed order and stop at the first failure, so only one control carries
    ''' an error at a time: blank code, blank description, code with a space, duplicate code,
    ''' duplicate description. sFinCode is passed on so an edited record is not reported as a
    ''' duplicate of itself.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef ErrorProvider As ErrorProvider, ByRef txtMainCategoryCode As FMerge_TextBox, ByRef txtDescription As FMerge_TextBox, ByRef sFinCode As String) As Boolean
        Try
            ErrorProvider.Clear()
            ' Starts as True, so the function returns True only when every check falls through
            ' without exiting.
            gf_Validate = True
            If txtMainCategoryCode.Text.Trim() = "" Then
                ErrorProvider.SetError(txtMainCategoryCode, clsError.resourcesError.GetString("InvalidCode"))
                gf_Validate = False
                Exit Function
            End If
            If txtDescription.Text.Trim() = "" Then
                ErrorProvider.SetError(txtDescription, clsError.resourcesError.GetString("InvalidDesc"))
                gf_Validate = False
                Exit Function
            End If
            ' The blank check trims, but this space test uses the untrimmed text, so "AB " fails
            ' here with CodeWithSpace even though "AB" would pass.
            Dim strCode As String = txtMainCategoryCode.Text
            If strCode.Contains(" ") = True Then
                ErrorProvider.SetError(txtMainCategoryCode, clsError.resourcesError.GetString("CodeWithSpace"))
                gf_Validate = False
                Exit Function
            End If
            ' iType 0 compares against Code and 1 against Description. The helper clears the
            ' ErrorProvider again, which is harmless because any earlier failure has already
            ' exited.
            If gf_Validate(ErrorProvider, 0, txtMainCategoryCode, sFinCode) = False Then
                gf_Validate = False
                Exit Function
            End If
            If gf_Validate(ErrorProvider, 1, txtDescription, sFinCode) = False Then
                gf_Validate = False
                Exit Function
            End If
        Catch ex As System.Exception
            gclsError.gf_ErrorHandler(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Looks for another row of the same company whose Code or Description equals the trimmed text.
    ''' Any returned row counts as a duplicate and marks the control. An exception also returns
    ''' False, so a failed lookup blocks the save instead of letting it through.
    ''' </summary>
    Private Overloads Function gf_Validate(ByRef ErrorProvider As ErrorProvider, ByRef iType As Integer, ByRef txtValidatedObj As FMerge_TextBox, ByRef sFinCode As String) As Boolean
        Try
            ErrorProvider.Clear()
            gf_Validate = True
            Dim dsValidate As New DataSet
            Dim sSQL As String
            Dim strVal As String = txtValidatedObj.Text.Trim()
            ' Doubles single quotes so the value stays inside the SQL literal, for example O'Neil
            ' becomes O''Neil.
            strVal = strVal.Replace("'", "''")

            sSQL = "SELECT * FROM M_AR_AssetsType WITH (NOLOCK) WHERE CompanyID='" & gCompanyID & "' AND "
            If iType = 0 Then
                sSQL = sSQL & "Code = '" & strVal & "'"
            Else
                sSQL = sSQL & "Description = '" & strVal & "'"
            End If
            ' When editing, the record's own key is excluded, so keeping an unchanged code or
            ' description is not reported as a duplicate.
            If (sFinCode <> "") Then
                sSQL = sSQL & " AND Fin_AR_AssetType_Code <> '" & Replace(sFinCode, "'", "''") & "'"
            End If
            dsValidate = clsConnection.gf_ExecuteDataset(sSQL)
            With dsValidate
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            Dim sErrCode As String = ""
                            If iType = 0 Then
                                sErrCode = "RedundantName"
                            Else
                                sErrCode = "redundantDescription"
                            End If
                            ErrorProvider.SetError(txtValidatedObj, clsError.resourcesError.GetString(sErrCode))
                            gf_Validate = False
                            Exit Function
                        End If
                    End With
                End If
            End With

        Catch ex As System.Exception
            gclsError.gf_ErrorHandler(ex)
            gf_Validate = False
        End Try
    End Function

    ''' <summary>
    ''' Gate before deletion. It returns False for an empty key. It also returns False, after
    ''' showing the MainCategoryUsed message, when any M_AR_MainCategory row still references this
    ''' asset type. Otherwise it returns True.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef sFinCode As String) As Boolean
        Try
            gf_Validate = True
            If sFinCode = "" Then
                gf_Validate = False
                Exit Function
            End If
            Dim dsValidate As New DataSet
            Dim sSQL As String = "SELECT * FROM M_AR_MainCategory WITH (NOLOCK) WHERE CompanyID = '" & gCompanyID & "' AND Fin_AR_AssetType_Code = '" & Replace(sFinCode, "'", "''") & "'"
            dsValidate = clsConnection.gf_ExecuteDataset(sSQL)
            With dsValidate
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            gclsError.gf_ErrorHandler("MainCategoryUsed", MessageBoxButtons.OK, MessageBoxIcon.Error, True)
                            gf_Validate = False
                            Exit Function
                        End If
                    End With
                End If
            End With
        Catch ex As System.Exception
            gclsError.gf_ErrorHandler(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Both branches pass parameters to the procedure in the same order: company, code, description
    ''' and a fourth one. For insert, the fourth is an output parameter. For update, it is replaced
    ''' by the record key. The audit row is written before the procedure runs.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef sFinCode As String, ByRef txtMainCategoryCode As FMerge_TextBox, ByRef txtDescription As FMerge_TextBox, ByRef sFormName As String) As Boolean
        Try
            Dim sFunName As String
            Dim sSQLAction As String = ""
            Dim sRemarks As String = ""
            Dim sCodeHold As String = ""
            Dim pCompanyID As New SqlClient.SqlParameter("@CompanyID", SqlDbType.Int)
            Dim pCode As New SqlClient.SqlParameter("@Code", SqlDbType.NVarChar, 20)
            Dim pDescription As New SqlClient.SqlParameter("@Description", SqlDbType.NVarChar, 100)
            Dim pFin_AR_M_ReturnCode As New SqlClient.SqlParameter("@Fin_AR_M_ReturnCode", SqlDbType.Int)

            If sFinCode = "" Then   'insert
                sFunName = "Finproc_M_AR_AssetsTypeInsert"
                ' Marking the parameter as output lets the insert procedure hand a value back
                ' through it. It starts at 0.
                pFin_AR_M_ReturnCode.Direction = ParameterDirection.Output
                pFin_AR_M_ReturnCode.Value = ""
                pFin_AR_M_ReturnCode.Value = 0
                sSQLAction = "Insert"
            Else        'update
                ' Reads the stored code before the update so a rename can be logged. For example,
                ' changing A1 to A2 gives the remark: Code has been change from "A1" to "A2". The
                ' comparison is exact and untrimmed, so a change of case alone also produces a
                ' remark.
                sCodeHold = gf_RetrieveExistingCode(sFinCode)
                If sCodeHold <> txtMainCategoryCode.Text Then
                    sRemarks = "Code has been change from """ & sCodeHold & """ to """ & txtMainCategoryCode.Text & """"
                End If
                sFunName = "Finproc_M_AR_AssetsTypeUpdate"
                ' A new parameter object is created here, so the update procedure receives the
                ' record key in the fourth position instead of the output parameter set up for
                ' insert.
                pFin_AR_M_ReturnCode = New SqlClient.SqlParameter("@Fin_AR_AssetType_Code", SqlDbType.Int)
                pFin_AR_M_ReturnCode.Value = sFinCode
                sSQLAction = "Update"
            End If
            pCompanyID.Value = gCompanyID
            pCode.Value = txtMainCategoryCode.Text
            pDescription.Value = txtDescription.Text

            ' A False result from the audit insert aborts the save before the stored procedure is
            ' called.
            If clsExtended.gf_AuditTrialInsert(sFormName, "", "", "", "", "", pCode.Value, "", "", "", "", "", sRemarks, sSQLAction, False) = False Then
                gf_SaveRecord = False
                Exit Function
            End If
            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sFunName, pCompanyID, pCode, pDescription, pFin_AR_M_ReturnCode)
            gf_SaveRecord = True
        Catch ex As System.Exception
            ' Errors are reported and the function returns the default False.
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Returns an empty string when no row matches. A failed lookup is passed on to the caller.
    ''' </summary>
    Private Function gf_RetrieveExistingCode(ByRef sFinCode As String) As String
        Try
            gf_RetrieveExistingCode = ""
            Dim DS As New DataSet
            Dim sSQL As String = "SELECT Code FROM M_AR_AssetsType WITH (NOLOCK) WHERE CompanyID = '" & gCompanyID & "' AND Fin_AR_AssetType_Code = '" & Replace(sFinCode, "'", "''") & "'"
            DS = clsConnection.gf_ExecuteDataset(sSQL)
            With DS
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' Only the first matching row is read, so the lookup assumes one row
                            ' per company and key.
                            gf_RetrieveExistingCode = .Rows(0)("Code")
                        End If
                    End With
                End If
            End With
        Catch ex As Exception
            gf_RetrieveExistingCode = ""
            Throw
        End Try
    End Function

    ''' <summary>
    ''' An empty key returns True without doing anything. The existing code is read before the
    ''' procedure runs because the audit entry records it and the row would be gone afterwards. An
    ''' audit failure returns False before the delete is issued.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef sFinCode As String, ByRef sFormName As String) As Boolean
        Try
            Dim strTempCode As String = ""
            Dim pFin_AR_M_ReturnCode As SqlClient.SqlParameter
            Dim sFunName As String
            gf_DeleteRecord = True
            If sFinCode = "" Then
                Exit Function
            End If
            pFin_AR_M_ReturnCode = New SqlClient.SqlParameter("@Fin_AR_AssetType_Code", SqlDbType.Int)
            sFunName = "Finproc_M_AR_AssetsTypeDelete"
            pFin_AR_M_ReturnCode.Value = sFinCode
            strTempCode = gf_RetrieveExistingCode(sFinCode)
            If clsExtended.gf_AuditTrialInsert(sFormName, "", "", "", "", "", strTempCode, "", "", "", "", "", "", "Delete", False) = False Then
                gf_DeleteRecord = False
                Exit Function
            End If
            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sFunName, pFin_AR_M_ReturnCode)
        Catch ex As Exception
            gf_DeleteRecord = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function


    ''' <summary>
    ''' Fills the two text boxes from the matching row. When no row matches, the boxes keep their
    ''' previous text and the function still returns True. Only an exception returns False.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, ByRef txtMainCategoryCode As FMerge_TextBox, ByRef txtDescription As FMerge_TextBox) As Boolean
        Try
            gf_RetrieveRecord = True
            Dim dsTemp As New DataSet
            Dim strSelect As String
            strSelect = "SELECT Code, Description FROM M_AR_AssetsType WITH (NOLOCK) WHERE CompanyID = '" & gCompanyID & "' AND Fin_AR_AssetType_Code = '" & Replace(sFinCode, "'", "''") & "'"
            dsTemp = clsConnection.gf_ExecuteDataset(strSelect)
            With dsTemp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            With .Rows(0)
                                txtMainCategoryCode.Text = clsExtended.IsDBStrNull(.Item("Code"))
                                txtDescription.Text = clsExtended.IsDBStrNull(.Item("Description"))
                            End With
                        End If
                    End With
                End If
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' blnIsSave chooses between the save and delete permission checks for the MultiSetup form,
    ''' using the current UserGroupId. An exception is reported and denies the action by returning
    ''' False.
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
            gclsError.gf_ErrorHandler(ex)
            gf_ValidateUserSecurities = False
        End Try
    End Function
End Class
