' Maintains the department records of table M_AR_Department for the current company: it lists them
' in a summary grid, loads one record into text boxes, validates input, inserts or updates, and
' deletes. Each query and procedure call is scoped by the shared gCompanyID. A record is
' identified between methods by its Fin_AR_Department_Code as a string, where an empty string
' marks a new, unsaved record. Save and delete run no checks of their own, so the text-box
' gf_Validate must run before gf_SaveRecord, and the single-argument gf_Validate before
' gf_DeleteRecord. Save and delete each write an audit trail entry first and leave the table
' untouched if that entry fails.
Imports DrateTix.FMerge_TextBox
Imports DrateTix.FMerge_DataGridView
Imports FMergeUtilities.clsReportEngine
Imports FMergeUtilities.clsFilterSort
Imports FMergeUtilities.clsSettings
Imports FMergeUtilities.clsError
Imports FMergeUtilities.clsExtended
Imports FMergeUtilities.clsSecurities
Imports FMergeUtilities.clsConnection
Imports FMergeUtilities.clsData

Public Class clsMARDepartment
    Inherits clsData

    Public Overrides Function gf_DeleteRecord() As Boolean

    End Function

    Public Overrides Function gf_IntializeForm() As Boolean

    End Function

    Public Overrides Function gf_RetrieveRecord() As DataSet

    End Function

    Public Overrides Function gf_SaveRecord() As Boolean

    End Function

    Public Overrides Function gf_Validate() As Boolean

    End Function

    ''' <summary>
    ''' Binds every department of the current company, sorted by Code, to the grid inside the
    ''' wrapper control. The key column stays in the bound table but is hidden, so it can still be
    ''' read from a selected row. Returns True only when binding and formatting finish; on an
    ''' exception the handler reports it and the result stays False.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef dgvSummary As DrateTix.FMerge_DataGridView_Ext) As Boolean
        Dim sSQLCommand As String
        Dim dstRecordList As DataSet

        Try
            ' Retrieve the department list.
            sSQLCommand = "SELECT Fin_AR_Department_Code, Code, Description FROM M_AR_Department WITH (NOLOCK) WHERE CompanyID = '" & gCompanyID & "' ORDER BY Code"
            dstRecordList = gf_ExecuteDataset(sSQLCommand)

            ' Initialize dgvSummary.
            With dgvSummary.dgvData
                .DataSource = dstRecordList.Tables(0)
                .Refresh()

                ' Columns are generated from the bound DataTable, so these names must match the
                ' SELECT list; an unknown name gives Nothing here and the exception goes to the
                ' handler.
                .Columns("Fin_AR_Department_Code").Visible = False

                .Columns("Code").HeaderText = "Department Code"
                .Columns("Code").Width = 130

                .Columns("Description").HeaderText = "Department Description"
                .Columns("Description").Width = 250
            End With

            gf_IntializeForm = True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
        End Try
    End Function

    ''' <summary>
    ''' Runs the checks in a fixed order and stops at the first failure, so at most one error icon
    ''' is shown. The cheap text checks come first, then the two database duplicate checks.
    ''' sFinCategoryTypeCode is the key of the record being edited, or empty for a new one, and is
    ''' passed on so an edited record is not reported as a duplicate of itself.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef ErrorProvider As ErrorProvider, _
                                ByRef txtMainCategoryCode As DrateTix.FMerge_TextBox, _
                                ByRef txtDescription As DrateTix.FMerge_TextBox, _
                                ByRef sFinCategoryTypeCode As String) As Boolean
        Dim sNoSpace As String
        Try

            ' Clear ErrorProvider.
            ErrorProvider.Clear()

            gf_Validate = True

            ' Check invalid Code.
            If txtMainCategoryCode.Text.Trim() = "" Then
                ErrorProvider.SetError(txtMainCategoryCode, resourcesError.GetString("InvalidCode"))
                gf_Validate = False
                Exit Function
            End If


            ' Check invalid description.
            If txtDescription.Text.Trim = "" Then
                ErrorProvider.SetError(txtDescription, resourcesError.GetString("InvalidDesc"))
                gf_Validate = False
                Exit Function
            End If

            ' Check invalid space.
            sNoSpace = txtMainCategoryCode.Text
            If sNoSpace.Contains(" ") Then
                ErrorProvider.SetError(txtMainCategoryCode, resourcesError.GetString("CodeWithSpace"))
                gf_Validate = False
                Exit Function
            End If

            ' Check invalid duplicate Code.
            If Not gf_Validate(ErrorProvider, 0, txtMainCategoryCode, sFinCategoryTypeCode) Then
                gf_Validate = False
                Exit Function
            End If

            ' Check invalid duplicate Description.
            If Not gf_Validate(ErrorProvider, 1, txtDescription, sFinCategoryTypeCode) Then
                gf_Validate = False
                Exit Function
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_Validate = False
        End Try


    End Function

    ''' <summary>
    ''' Looks for another row of the same company with the same trimmed Code or Description and, if
    ''' one exists, sets the matching error on the text box and returns False. Single quotes are
    ''' doubled before the text goes into the literal, so O'Neil is sent as 'O''Neil'. Any exception
    ''' is reported without rethrowing and gives False.
    ''' </summary>
    Private Overloads Function gf_Validate(ByRef ErrorProvider As ErrorProvider, ByRef iType As Integer, ByRef txtValidatedObj As DrateTix.FMerge_TextBox, ByRef sFinCode As String) As Boolean
        Dim dstRecordList As DataSet
        Dim sSQLCommand As String
        Dim sValidatedDict As String
        Dim sError As String

        Try
            ' Clear ErrorProvider.
            ErrorProvider.Clear()

            gf_Validate = True

            ' Declare local variables.
            dstRecordList = New DataSet

            ' Retrieve matching record from table M_AR_Department.
            sValidatedDict = txtValidatedObj.Text.Trim()
            sValidatedDict = sValidatedDict.Replace("'", "''")
            sSQLCommand = "SELECT * FROM M_AR_Department WITH (NOLOCK) WHERE CompanyID='" & gCompanyID & "' AND "

            ' Only 0 selects Code; any other value compares against Description.
            If iType = 0 Then
                sSQLCommand &= "Code = '" & sValidatedDict & "'"
            Else
                sSQLCommand &= "Description = '" & sValidatedDict & "'"
            End If

            ' Add additional criteria for edit validation.
            If sFinCode <> "" Then
                sSQLCommand &= " AND Fin_AR_Department_Code <> '" & Replace(sFinCode, "'", "''") & "'"
            End If

            dstRecordList = gf_ExecuteDataset(sSQLCommand)
            With dstRecordList
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        ' Code or description is duplicated.
                        If .Rows.Count > 0 Then
                            sError = ""
                            If iType = 0 Then
                                sError = "RedundantName"
                            Else
                                sError = "redundantDescription"
                            End If
                            ' The resource key depends on the column checked, giving a distinct
                            ' message for a repeated code and a repeated description.
                            ErrorProvider.SetError(txtValidatedObj, resourcesError.GetString(sError))
                            gf_Validate = False
                            Exit Function
                        End If
                    End With
                End If

            End With

            gf_Validate = gf_Validate

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_Validate = False

        Finally

        End Try
    End Function

    ''' <summary>
    ''' Decides whether a department may be deleted. An empty key returns False with no message.
    ''' Otherwise the stored procedure reports how many records use the department; any count above
    ''' zero shows the "MainCategoryUsed" message and returns False. If the procedure call itself
    ''' fails, the inner overload has already reported it and this returns False.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef sFinCode As String) As Boolean
        Dim iCountValidated As Integer

        Try
            gf_Validate = True
            ' Check validateion of relation.
            If sFinCode = "" Then
                gf_Validate = False
                Exit Function
            End If

            iCountValidated = 0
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

        Finally


        End Try
    End Function

    Private Overloads Function gf_Validate(ByRef sFinCode As String, ByRef iCountValidated As Integer) As Boolean
        Dim sProcedure As String
        Dim dstRecordList As DataSet
        Dim parFinCode As SqlClient.SqlParameter
        Dim parCompanyID As SqlClient.SqlParameter
        Dim paruCountValidated As SqlClient.SqlParameter

        Try
            ' Declare local variables.
            gf_Validate = True
            dstRecordList = New DataSet
            sProcedure = "Finproc_M_AR_DepartmentDeleteValidated"
            parFinCode = New SqlClient.SqlParameter("@Fin_AR_Department_Code", SqlDbType.Int)
            parCompanyID = New SqlClient.SqlParameter("@CompanyID", SqlDbType.Int)
            paruCountValidated = New SqlClient.SqlParameter("@iCountValidated", SqlDbType.Int)

            ' Set value for parameters.
            parFinCode.Value = sFinCode
            parCompanyID.Value = gCompanyID

            paruCountValidated.Direction = ParameterDirection.Output

            ' Execute store procedure.
            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sProcedure, parFinCode, parCompanyID, paruCountValidated)

            ' Return the number of records using the department.
            iCountValidated = CType(paruCountValidated.Value, Integer)

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_Validate = False

        Finally

        End Try
    End Function

    ''' <summary>
    ''' An empty sFinCode inserts through Finproc_M_AR_DepartmentInsert with an output return code;
    ''' any other value updates that key through Finproc_M_AR_DepartmentUpdate. The audit entry is
    ''' written before the procedure runs. On an exception the handler reports it and the result
    ''' stays False.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef sFinCode As String, _
                                  ByRef txtMainCategoryCode As DrateTix.FMerge_TextBox, _
                                  ByRef txtDescription As DrateTix.FMerge_TextBox, _
                                  ByRef sFormName As String) As Boolean

        Dim sProcName As String
        Dim parCompanyId As SqlClient.SqlParameter
        Dim parBranchCode As SqlClient.SqlParameter
        Dim parBranchDesc As SqlClient.SqlParameter
        Dim parReturn As SqlClient.SqlParameter
        Dim sCommandTypeDescription As String
        Dim sAdditionalInfo As String
        Dim sExistingCode As String

        Try
            ' Define parameter to save.
            sCommandTypeDescription = ""
            sAdditionalInfo = ""
            sExistingCode = ""
            parCompanyId = New SqlClient.SqlParameter("@CompanyID", SqlDbType.Int)
            parBranchCode = New SqlClient.SqlParameter("@Code", SqlDbType.NVarChar, 20)
            parBranchDesc = New SqlClient.SqlParameter("@Description", SqlDbType.NVarChar, 100)
            parReturn = New SqlClient.SqlParameter("@Fin_AR_M_ReturnCode", SqlDbType.Int)

            If sFinCode = "" Then
                ' Prepare param.
                sProcName = "Finproc_M_AR_DepartmentInsert"
                parReturn.Direction = ParameterDirection.Output
                parReturn.Value = ""
                parReturn.Value = 0
                sCommandTypeDescription = "Insert"
            Else
                ' The stored code is read before updating so the audit note can show the old
                ' value. Example: changing D01 to D02 records Code has been change from "D01" to
                ' "D02".
                sExistingCode = gf_RetrieveExistingCode(sFinCode)
                If Not sExistingCode = txtMainCategoryCode.Text Then
                    sAdditionalInfo = "Code has been change from """ & sExistingCode & """ to """ & _
                                       txtMainCategoryCode.Text & """"
                End If
                sProcName = "Finproc_M_AR_DepartmentUpdate"
                ' On update the fourth parameter becomes the input department key, so one
                ' four-parameter call serves both procedures.
                parReturn = New SqlClient.SqlParameter("@Fin_AR_Department_Code", SqlDbType.Int)
                parReturn.Value = sFinCode
                sCommandTypeDescription = "Update"
            End If

            ' Set value.
            parCompanyId.Value = gCompanyID
            ' Code and description are written exactly as typed; the earlier checks compared
            ' trimmed text.
            parBranchCode.Value = txtMainCategoryCode.Text
            parBranchDesc.Value = txtDescription.Text

            ' If the audit entry fails, the method returns False before the table is touched. If
            ' the entry succeeds and the procedure then throws, the entry remains and the
            ' exception goes to the handler.
            If Not gf_AuditTrialInsert(sFormName, "", "", "", "", "", parBranchCode.Value, "", "", "", "", "", _
                                       sAdditionalInfo, sCommandTypeDescription, False) Then

                gf_SaveRecord = False
                Exit Function
            End If

            ' Save record to M_AR_Department.
            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sProcName, parCompanyId, parBranchCode, _
                                      parBranchDesc, parReturn)
            gf_SaveRecord = True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)

        Finally

        End Try
    End Function

    ''' <summary>
    ''' Returns an empty string when no row matches. A failed query is passed on to the caller.
    ''' </summary>
    Private Function gf_RetrieveExistingCode(ByRef sFinCode As String) As String
        Dim sSQLCommand As String
        Dim dstRecordList As DataSet

        Try
            gf_RetrieveExistingCode = ""
            dstRecordList = New DataSet
            ' The key is sent as a quoted literal with single quotes doubled, in the same way as
            ' the other lookups by key.
            sSQLCommand = "SELECT Code FROM M_AR_Department WITH (NOLOCK) WHERE CompanyID = '" & gCompanyID & "' AND Fin_AR_Department_Code = " & _
                                    "'" & Replace(sFinCode, "'", "''") & "'"
            dstRecordList = gf_ExecuteDataset(sSQLCommand)
            With dstRecordList
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' Only the first returned row is read.
                            gf_RetrieveExistingCode = CType(.Rows(0).Item("Code"), String)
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
    ''' An empty key returns True without doing anything. This method does not check whether the
    ''' department is in use; that is the job of the single-argument gf_Validate. A failing audit
    ''' entry stops the delete and returns False; any exception is reported and returns False.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef sFinCode As String, ByRef sFormName As String) As Boolean
        Dim sProcName As String
        Dim parFinCode As SqlClient.SqlParameter
        Dim sExistingCode As String

        Try
            sExistingCode = ""
            gf_DeleteRecord = True
            If sFinCode = "" Then
                Exit Function
            End If

            ' Prepare param.
            parFinCode = New SqlClient.SqlParameter("@Fin_AR_Department_Code", SqlDbType.Int)
            sProcName = "Finproc_M_AR_DepartmentDelete"
            parFinCode.Value = sFinCode

            ' This lookup must come before the delete procedure so the audit entry can name the
            ' department; afterwards the row is gone and the lookup would give an empty string.
            sExistingCode = gf_RetrieveExistingCode(sFinCode)
            If Not gf_AuditTrialInsert(sFormName, "", "", "", "", "", sExistingCode, "", "", "", "", "", _
                                       "", "Delete", False) Then
                gf_DeleteRecord = False
                Exit Function
            End If

            ' Delete record from M_AR_Department.
            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sProcName, parFinCode)

        Catch ex As Exception
            gf_DeleteRecord = False
            gclsError.gf_ErrorHandler(ex)

        Finally

        End Try
    End Function

    ''' <summary>
    ''' Loads Code and Description of one department into the text boxes. If no row matches, the
    ''' boxes keep their current text and the method still returns True. Values pass through
    ''' clsExtended.IsDBStrNull before the String conversion. An exception is reported and returns
    ''' False.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, _
                                      ByRef txtMainCategoryCode As DrateTix.FMerge_TextBox, _
                                      ByRef txtDescription As DrateTix.FMerge_TextBox) As Boolean
        Dim sSQLCommand As String
        Dim dstRecordList As DataSet

        Try
            ' Declare local variables.
            gf_RetrieveRecord = True
            dstRecordList = New DataSet
            sSQLCommand = "SELECT Code, Description FROM M_AR_Department WITH (NOLOCK) WHERE CompanyID = '" & gCompanyID & "' AND Fin_AR_Department_Code = " & _
                                    "'" & Replace(sFinCode, "'", "''") & "'"
            dstRecordList = gf_ExecuteDataset(sSQLCommand)
            With dstRecordList
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            With .Rows(0)
                                ' Retrieve record to form.
                                txtMainCategoryCode.Text = CType(clsExtended.IsDBStrNull(.Item("Code")), String)
                                txtDescription.Text = CType(clsExtended.IsDBStrNull(.Item("Description")), String)
                            End With
                        End If
                    End With
                End If

            End With

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
            gf_RetrieveRecord = False

        Finally

        End Try
    End Function

    ''' <summary>
    ''' True checks the save permission and False checks the delete permission, both for the
    ''' "MultiProfile" form key and the current UserGroupId. The result is the permission call's own
    ''' return value; an exception is reported without a message box prompt and gives False.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean
        Try
            gf_ValidateUserSecurities = True
            'Check save and create permission
            If blnIsSave Then
                Return gf_ValidateAllowSaveForm("MultiProfile", UserGroupId)
            Else
                Return gf_ValidateAllowDeleteForm("MultiProfile", UserGroupId)
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False

        Finally
        End Try
    End Function

End Class
