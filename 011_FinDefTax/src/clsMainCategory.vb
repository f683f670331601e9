Public Class clsMainCategory
    Inherits clsData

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
    ''' Loads the company's main categories into the grid.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef inForm As M_MainCategory) As Boolean

        Dim dtSet As DataSet

        Try

            ' Quotes in the company ID are doubled so it stays inside the SQL literal; rows are
            ' listed by Description.
            dtSet = gf_ExecuteDataset("Select * From M_MainCategory Where CompanyID = '" & Replace(gCompanyID, "'", "''") & "' ORDER BY Description")

            inForm.dgMainCategory.DataSource = dtSet.Tables(0)

            inForm.dgMainCategory.Refresh()

            ' The ID columns come from "Select *" and are hidden only after binding, so the grid
            ' shows just the description.
            inForm.dgMainCategory.Columns("CategoryID").Visible = False
            inForm.dgMainCategory.Columns("CompanyID").Visible = False

            ' Clears error marks left from an earlier validation when the list is reloaded.
            mdiMain.ErrorProvider.Clear()

        Catch ex As Exception

            ' display error message
            gclsError.gf_ErrorHandler(ex)

        End Try

    End Function

    Public Overloads Function gf_DeleteRecord(ByRef sCategoryID As String, ByRef sFormName As String) As Boolean

        'Delete record based from primary field
        Try

            ''Initialize variable
            Dim sAuditTrailStr As String = ""
            Dim dOldValue As String = ""
            Dim spCompCode As New System.Data.SqlClient.SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            Dim spCatID As New System.Data.SqlClient.SqlParameter("@CategoryID", SqlDbType.NVarChar, 20)
            Dim sProcName As String

            ''Get old value from db
            dOldValue = gf_RetrieveRecord(sCategoryID)

            ''Write Delete Script

            'Assign stored procedure name to the variable
            sProcName = "Finproc_M_MainCategoryDelete"

            ''Assign record ID  and date againts sql parameter
            spCompCode.Value = gCompanyID
            spCatID.Value = sCategoryID

            ''Insert record returned value is it sucessful.
            If gf_AuditTrialInsert(sFormName, "", "", "", "", "", "", dOldValue, "", "", "", "", sAuditTrailStr, "Delete", False) = False Then

                ''Return Fasle
                gf_DeleteRecord = False
                Exit Function

            End If

            ''Execute Stored Procedure for delete
            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sProcName, spCompCode, spCatID)

            gf_DeleteRecord = True

        Catch ex As Exception

            ''Display error message
            gclsError.gf_ErrorHandler("ErrorMessageDeleteMainCat", MessageBoxButtons.OK, _
                                    Windows.Forms.MessageBoxIcon.Exclamation, True)

        End Try

    End Function

    ''' <summary>
    ''' Inserts or updates one main category and writes its audit trail first.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef inForm As M_MainCategory, ByRef sCategoryID As String) As Boolean

        Try

            Dim sEventName As String = ""              'hold Event name
            Dim sAuditTrailStr As String = ""          'hold audit trail string for insert
            Dim sOldValue As String = ""               'hold old value
            Dim sProcName As String                    'hold procedure name

            ' sparamerter for sp.

            Dim spCompCode As New System.Data.SqlClient.SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            Dim spCatID As New System.Data.SqlClient.SqlParameter("@CategoryID", SqlDbType.NVarChar, 20)
            Dim spDesc As New System.Data.SqlClient.SqlParameter("@Description", SqlDbType.NVarChar, 100)
            Dim spCatIDRet As New System.Data.SqlClient.SqlParameter("@CategoryIDRet", SqlDbType.NVarChar, 20)


            ' An empty category ID means a new record, so the insert procedure is used; otherwise
            ' the update procedure is used.
            If sCategoryID = "" Then
                'insert else update

                ''Write Insert Script

                ''Assign stored procedure name to the variable
                sProcName = "Finproc_M_MainCategoryInsert"
                ' The insert procedure returns the new category ID through this output parameter.
                spCatIDRet.Direction = ParameterDirection.Output


                ''Assign value to the paramerter
                spCatID.Value = ""
                sEventName = "Insert"

            Else

                ''Write Update Script
                ''Get old value on table before it gets updated
                sOldValue = gf_RetrieveRecord(sCategoryID)

                ''Compare old value with the new value

                If sOldValue <> inForm.txtItemDescription.Text Then

                    ''Build audittrail string
                    sAuditTrailStr = "Description has been change from """ & sOldValue & _
                                    """ to """ & inForm.txtItemDescription.Text & """"

                End If

                ''Assign stored procedure name to the variable
                sProcName = "Finproc_M_MainCategoryUpdate"

                ''Assign value to the paramerter
                spCatID.Value = sCategoryID
                sEventName = "Update"

            End If

            ''Assign value to the paramerter
            spCompCode.Value = gCompanyID
            spDesc.Value = inForm.txtItemDescription.Text

            ''Record audit trail before saving

            If gf_AuditTrialInsert(inForm.Name, "", "", "", "", "", "", spDesc.Value, "", "", "", "", sAuditTrailStr, sEventName, False) = False Then

                Return False

            End If

            ''Execute Stored Procedure for save

            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sProcName, spCompCode, spCatID, spDesc, _
                                      IIf(sCategoryID = "", spCatIDRet, Nothing))

            gf_SaveRecord = True

        Catch ex As Exception
            ' display error message
            gclsError.gf_ErrorHandler(ex)
        End Try

    End Function

    Public Overloads Function gf_RetrieveRecord(ByRef inForm As M_MainCategory, ByRef sCategoryID As String) As Boolean

        Try

            Dim ds As DataSet
            Dim strSQL As String


            ''Build sql statement
            strSQL = "SELECT * FROM M_MainCategory WHERE CategoryID= '" & Replace(sCategoryID, "'", "''") _
                     & "' AND CompanyID = '" & Replace(gCompanyID, "'", "''") & "'"

            ''Execute passing sql statement to retrieve specific record
            ds = gf_ExecuteDataset(strSQL)

            ''Check if there is record retrieved
            If ds.Tables(0).Rows.Count > 0 Then

                With ds.Tables(0).Rows(0)

                    inForm.txtItemDescription.Text = .Item("Description")

                End With
            End If

        Catch ex As Exception

            ''Display error message
            gclsError.gf_ErrorHandler(ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns the description for a category of the current company, or "" when no row matches or
    ''' the query fails.
    ''' </summary>
    Private Overloads Function gf_RetrieveRecord(ByRef sFinCode As String) As String

        Dim strSql As String                            ''Hold sql query 

        Try

            gf_RetrieveRecord = ""

            Dim dsCat As New DataSet                    ''Hold sql dataset

            'Build Sql query
            strSql = "SELECT Description FROM M_MainCategory WITH (NOLOCK) WHERE CompanyID = '" & Replace(gCompanyID, "'", "''") & "' " & _
                     "AND CategoryID = '" & Replace(sFinCode, "'", "''") & "'"

            ''Execute sql statement  and Assign value to the global variable to used by calling form
            dsCat = gf_ExecuteDataset(strSql)

            With dsCat

                If .Tables.Count > 0 Then

                    'Take the first row and column of dataset
                    With .Tables(0)

                        ' Only the first matching row is used.
                        If .Rows.Count > 0 Then gf_RetrieveRecord = .Rows(0).Item("Description")

                    End With

                End If

            End With

        Catch ex As Exception

            ' Errors are not shown here, so callers get "" on failure.
            gf_RetrieveRecord = ""

        End Try

    End Function

    Public Overloads Function gf_Validate(ByRef inForm As M_MainCategory, ByVal sCategoryID As String) As Boolean

        Dim strSql As String
        Dim ds As DataSet
        Dim strSql1 As String
        Dim ds1 As DataSet
        Dim sFinCode As String
        Try

            ' Starts as valid, and each failed check sets it to False, so every check still runs.
            gf_Validate = True 'reset error condition

            mdiMain.ErrorProvider.Clear()

            'Check Item Description
            If inForm.txtItemDescription.Text = "" Then
                ' Later SetError calls on the same textbox replace this message.
                mdiMain.ErrorProvider.SetError(inForm.txtItemDescription, resourcesError.GetString("MainCategory"))
                gf_Validate = False
            End If

            sFinCode = inForm.txtItemDescription.Text
            ' Quotes are doubled before the text is placed in the SQL literals below.
            sFinCode = sFinCode.Replace("'", "''")

            ' For a new record, any row in the company with the same description is a duplicate.
            If sCategoryID = "" Then

                'Check if not existing
                strSql = "SELECT * FROM M_MainCategory WITH (NOLOCK) WHERE Description= '" & sFinCode _
                                & "' AND CompanyID = '" & Replace(gCompanyID, "'", "''") & "'"

                ds = gf_ExecuteDataset(strSql)

                If ds.Tables(0).Rows.Count > 0 Then
                    mdiMain.ErrorProvider.SetError(inForm.txtItemDescription, resourcesError.GetString("DuplicateName"))
                    gf_Validate = False
                End If

            Else

                strSql1 = "SELECT CategoryID FROM M_MainCategory WITH (NOLOCK) WHERE Description= '" & sFinCode _
                                & "' AND CompanyID = '" & Replace(gCompanyID, "'", "''") & "'"

                ds1 = gf_ExecuteDataset(strSql1)


                If ds1.Tables(0).Rows.Count > 0 Then
                    ' When editing, a match counts as a duplicate only if it belongs to another
                    ' category, so keeping the record's own description passes. Only the first
                    ' matching row is compared.
                    If sCategoryID <> ds1.Tables(0).Rows(0).Item("CategoryID") Then
                        mdiMain.ErrorProvider.SetError(inForm.txtItemDescription, resourcesError.GetString("DuplicateName"))
                        gf_Validate = False
                    End If

                End If
            End If

            Return gf_Validate

        Catch ex As Exception

            'Display error message
            gclsError.gf_ErrorHandler(ex, False)
            gf_Validate = False
            Exit Function

        End Try

    End Function

    ''' <summary>
    ''' True checks save rights and False checks delete rights, both for the "SingleSetupTranx" form
    ''' and the current user group.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean

        Try

            ''Initialized return value
            gf_ValidateUserSecurities = True

            If blnIsSave = True Then

                ''Check data access
                gf_ValidateUserSecurities = gf_ValidateAllowSaveForm("SingleSetupTranx", UserGroupId)

            Else

                ''Check data access
                gf_ValidateUserSecurities = gf_ValidateAllowDeleteForm("SingleSetupTranx", UserGroupId)

            End If

        Catch ex As Exception

            ''Display error message
            gclsError.gf_ErrorHandler(ex, False)

            ' Any error while checking rights denies the action.
            gf_ValidateUserSecurities = False

        End Try

    End Function

End Class
