''' <summary>
''' Maintains the company's accounts-receivable location master rows in M_AR_Location behind a
''' maintenance form: it fills a summary grid, loads one record into two text boxes, checks input,
''' and saves or deletes through stored procedures. Every query and procedure call is scoped to the
''' global gCompanyID, and a record is identified by sFinCode, the Fin_AR_Location_Code key, where
''' an empty string means a new record. The public four-parameter gf_Validate checks for blanks and
''' spaces locally, then calls a private overload that looks for a duplicate code or description.
''' Saves and deletes look up the stored code through gf_RetrieveExistingCode and write an
''' audit-trail entry before running their stored procedure. Most methods catch exceptions, hand
''' them to gclsError and return False.
''' </summary>
Public Class clsMARLocation : Inherits clsData

#Region "Function & Subroutine"

    Public Overrides Function gf_IntializeForm() As Boolean

    End Function

    Public Overrides Function gf_SaveRecord() As Boolean


    End Function

    Public Overrides Function gf_DeleteRecord() As Boolean

    End Function

    Public Overrides Function gf_RetrieveRecord() As DataSet
        Return Nothing
    End Function

    Public Overrides Function gf_Validate() As Boolean

    End Function
#End Region

#Region "gf_IntializeForm One parameters"
    ''' <summary>
    ''' Binds the current company's locations, ordered by code, to the summary grid and hides the
    ''' key column, so only code and description are shown. The result stays False if the query or a
    ''' column lookup throws, because it is set to True only at the end.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef dgvSummary As DrateTix.FMerge_DataGridView_Ext) As Boolean
        Dim dsResult As DataSet
        Dim sSQLCmd As String

        Try
            ' Single quotes in the company ID are doubled so the value stays inside the SQL
            ' literal.
            sSQLCmd = "SELECT Fin_AR_Location_Code, Code, Description FROM M_AR_Location WITH (NOLOCK) WHERE CompanyID = '" & Replace(gCompanyID, "'", "''") & "' ORDER BY Code"
            dsResult = clsConnection.gf_ExecuteDataset(sSQLCmd)
            With dgvSummary.dgvData
                .DataSource = dsResult.Tables(0)
                .Refresh()
                .Columns("Fin_AR_Location_Code").Visible = False
                .Columns("Code").HeaderText = "Location Code"
                .Columns("Code").Width = 130

                .Columns("Description").HeaderText = "Location Description"
                .Columns("Description").Width = 250
            End With
            gf_IntializeForm = True
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function
#End Region

#Region "gf_Validate Four Parameters"
    ''' <summary>
    ''' Checks run in order and stop at the first failure, so the error provider shows at most one
    ''' message: blank code, blank description, a space inside the code, then a duplicate code and a
    ''' duplicate description in the database. sFinCode is passed through so an edited record does
    ''' not clash with its own row; pass "" for a new record. For example, code "A 1" passes the
    ''' blank check but fails the space check before any query runs.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef ErrorProvider As System.Windows.Forms.ErrorProvider, _
                                ByRef txtMainCategoryCode As DrateTix.FMerge_TextBox, _
                                ByRef txtDescription As DrateTix.FMerge_TextBox, _
                                ByRef sFinCode As String) As Boolean

        Try
            ErrorProvider.Clear()

            gf_Validate = True

            'checking txtMainCategoryCode
            If txtMainCategoryCode.Text.Trim = "" Then
                ErrorProvider.SetError(txtMainCategoryCode, clsError.resourcesError.GetString("InvalidCode"))
                gf_Validate = False
                Exit Function
            End If

            'if description is blank
            If txtDescription.Text.Trim = "" Then
                ErrorProvider.SetError(txtDescription, clsError.resourcesError.GetString("InvalidDesc"))
                gf_Validate = False
                Exit Function
            End If

            'checking for space in txtMainCategoryCode
            Dim sText As String = txtMainCategoryCode.Text
            If sText.Contains(" ") Then
                ErrorProvider.SetError(txtMainCategoryCode, clsError.resourcesError.GetString("CodeWithSpace"))
                gf_Validate = False
                Exit Function
            End If
            ' The duplicate checks come last, so the database is queried only for input that has
            ' already passed the local checks.
            If Not gf_Validate(ErrorProvider, 0, txtMainCategoryCode, sFinCode) Then
                gf_Validate = False
                Exit Function
            End If
            If Not gf_Validate(ErrorProvider, 1, txtDescription, sFinCode) Then
                gf_Validate = False
                Exit Function
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_Validate = False
        End Try
    End Function

    ''' <summary>
    ''' Looks for a row of the same company whose Code (iType 0) or Description (any other iType)
    ''' equals the trimmed text. If one exists, the control is flagged with RedundantName or
    ''' redundantDescription. It clears the error provider on entry, so it is reached only after the
    ''' earlier checks have passed.
    ''' </summary>
    Private Overloads Function gf_Validate(ByRef ErrorProvider As System.Windows.Forms.ErrorProvider, _
                                 ByRef iType As Integer, _
                                 ByRef txtValidatedObj As DrateTix.FMerge_TextBox, _
                                 ByRef sFinCode As String) As Boolean
        Dim dsResult As DataSet
        Dim sSQLCmd As String
        Dim dtResult As DataTable
        Dim sValue As String
        Dim sError As String

        Try
            ErrorProvider.Clear()

            gf_Validate = True

            dsResult = New DataSet

            sValue = txtValidatedObj.Text.Trim
            ' Quotes are doubled after trimming, so "O'Hara " is searched for as 'O''Hara'.
            sValue = sValue.Replace("'", "''")

            ' The company filter is always applied, so duplicates are searched for only within one
            ' company.
            sSQLCmd = "SELECT * FROM M_AR_Location WITH (NOLOCK) WHERE CompanyID='" & Replace(gCompanyID, "'", "''") & "' AND "
            If iType = 0 Then
                sSQLCmd &= "Code = '" & sValue & "'"
            Else
                sSQLCmd &= "Description = '" & sValue & "'"
            End If

            'In the case of retrieve data need to ignore Code if it is pass in as parameter
            If sFinCode <> "" Then
                sSQLCmd &= " AND Fin_AR_Location_Code <> '" & Replace(sFinCode, "'", "''") & "'"
            End If
            dsResult = clsConnection.gf_ExecuteDataset(sSQLCmd)
            With dsResult
                If .Tables.Count > 0 Then
                    dtResult = .Tables(0)
                    ' Any matching row counts as a duplicate; a query that returns no table leaves
                    ' the result True.
                    If dtResult.Rows.Count > 0 Then
                        sError = ""
                        If iType = 0 Then
                            sError = "RedundantName"
                        Else
                            sError = "redundantDescription"
                        End If

                        ErrorProvider.SetError(txtValidatedObj, clsError.resourcesError.GetString(sError))
                        gf_Validate = False
                        Exit Function
                    End If
                    dtResult = Nothing
                End If
            End With
            gf_Validate = gf_Validate
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_Validate = False
        End Try
    End Function
#End Region

#Region "gf_Validate One Parameter"
    ''' <summary>
    ''' Pre-delete check. It returns False at once for an empty key, because no stored record exists
    ''' yet. Otherwise it asks the private overload for a usage count and shows the MainCategoryUsed
    ''' message when that count is above zero. A failed count lookup also returns False, but without
    ''' that message.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef sFinCode As String) As Boolean
        Try
            gf_Validate = True
            'In the case of sFinCode = null => inserting record
            If sFinCode = "" Then
                gf_Validate = False : Exit Function
            End If

            Dim iCountValidated As Integer

            iCountValidated = 0
            If Not gf_Validate(sFinCode, iCountValidated) Then
                gf_Validate = False
                Exit Function
            End If
            If iCountValidated > 0 Then
                gclsError.gf_ErrorHandler("MainCategoryUsed", MessageBoxButtons.OK, MessageBoxIcon.Hand, True)
                gf_Validate = False
                Exit Function
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_Validate = False
        End Try
    End Function
#End Region

#Region "gf_Validate Two parameters"

    ''' <summary>
    ''' Runs Finproc_M_AR_LocationDeleteValidated with the key and the company ID, then copies the
    ''' procedure's output parameter into iCountValidated for the caller.
    ''' </summary>
    Private Overloads Function gf_Validate(ByRef sFinCode As String, _
                                 ByRef iCountValidated As Integer) As Boolean

        Dim dsResult As DataSet
        Dim sStoredProcedure As String
        Dim prmFinCode As SqlClient.SqlParameter
        Dim prmCompanyID As SqlClient.SqlParameter
        Dim prmCountValidated As SqlClient.SqlParameter


        Try
            gf_Validate = True

            dsResult = New DataSet
            sStoredProcedure = "Finproc_M_AR_LocationDeleteValidated"
            prmFinCode = New SqlClient.SqlParameter("@Fin_AR_Location_Code", SqlDbType.Int)
            prmCompanyID = New SqlClient.SqlParameter("@CompanyID", SqlDbType.Int)
            prmCountValidated = New SqlClient.SqlParameter("@iCountValidated", SqlDbType.Int)
            prmFinCode.Value = sFinCode
            prmCompanyID.Value = gCompanyID
            prmCountValidated.Direction = ParameterDirection.Output

            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sStoredProcedure, prmFinCode, prmCompanyID, prmCountValidated)
            ' CType throws if the procedure leaves the output as DBNull, which ends in the catch
            ' and returns False.
            iCountValidated = CType(prmCountValidated.Value, Integer)

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_Validate = False
        End Try
    End Function

#End Region

#Region "gf_SaveRecord Four Parameters"

    ''' <summary>
    ''' Inserts when sFinCode is empty and otherwise updates the row with that key; the code and
    ''' description are sent exactly as typed, without trimming. An audit-trail entry with the code
    ''' and action is written before the stored procedure runs, and a failed audit insert stops the
    ''' save. The result becomes True only after the procedure returns, so an exception leaves it
    ''' False.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef sFinCode As String, _
                                   ByRef txtMainCategoryCode As DrateTix.FMerge_TextBox, _
                                   ByRef txtDescription As DrateTix.FMerge_TextBox, _
                                   ByRef sFormName As String) As Boolean

        Dim sAction As String
        Dim sStoredProcedure As String
        Dim prmCompanyID As SqlClient.SqlParameter
        Dim prmCode As SqlClient.SqlParameter
        Dim prmDescription As SqlClient.SqlParameter
        Dim prmReturnCode As SqlClient.SqlParameter
        Dim sOldDescription As String
        Dim sActionMessage As String

        Try
            sActionMessage = ""
            sAction = ""
            sOldDescription = ""

            prmCompanyID = New SqlClient.SqlParameter("@CompanyID", SqlDbType.Int)
            prmCode = New SqlClient.SqlParameter("@Code", SqlDbType.NVarChar, 20)
            prmDescription = New SqlClient.SqlParameter("@Description", SqlDbType.NVarChar, 100)
            prmReturnCode = New SqlClient.SqlParameter("@Fin_AR_M_ReturnCode", SqlDbType.Int)



            ' For an insert, @Fin_AR_M_ReturnCode is sent as an output parameter with the value 0.
            If sFinCode = "" Then
                sStoredProcedure = "Finproc_M_AR_LocationInsert"
                prmReturnCode.Direction = ParameterDirection.Output
                prmReturnCode.Value = ""
                prmReturnCode.Value = 0
                sAction = "Insert" ' sActionMessage is not needed in Insert case
            Else
                ' The stored code is compared with the typed one so the audit message records a
                ' rename, for example from "NORTH" to "N01". If the key no longer exists, the
                ' stored code is "" and any typed code counts as changed.
                sOldDescription = gf_RetrieveExistingCode(sFinCode)
                If sOldDescription <> txtMainCategoryCode.Text Then
                    sActionMessage = "Code has been change from """ & sOldDescription & """ to """ & txtMainCategoryCode.Text & """"
                End If
                sStoredProcedure = "Finproc_M_AR_LocationUpdate"
                ' For an update, the fourth parameter is replaced by @Fin_AR_Location_Code
                ' carrying the key, so the procedure still receives four parameters.
                prmReturnCode = New SqlClient.SqlParameter("@Fin_AR_Location_Code", SqlDbType.Int)
                prmReturnCode.Value = sFinCode
                sAction = "Update"
            End If

            prmCompanyID.Value = gCompanyID
            prmCode.Value = txtMainCategoryCode.Text
            prmDescription.Value = txtDescription.Text
            ' The code goes into the audit call's seventh argument and the change message into its
            ' thirteenth; for an insert the message stays empty.
            If Not clsExtended.gf_AuditTrialInsert(sFormName, "", "", "", "", "", prmCode.Value, "", "", "", "", "", sActionMessage, sAction, False) Then
                gf_SaveRecord = False
                Exit Function
            End If

            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sStoredProcedure, prmCompanyID, prmCode, prmDescription, prmReturnCode)
            gf_SaveRecord = True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

#End Region

#Region "gf_RetrieveExistingCode"
    ''' <summary>
    ''' Returns "" when no row matches. An error is passed on to the caller, which reports it.
    ''' </summary>
    Private Function gf_RetrieveExistingCode(ByRef sFinCode As String) As String
        Dim dsResult As DataSet
        Dim sSQLCmd As String
        Dim dtResult As DataTable

        Try
            gf_RetrieveExistingCode = ""

            dsResult = New DataSet

            ' Reads only the Code column of the company's row with this key; if several rows are
            ' returned, the first one is used.
            sSQLCmd = "SELECT Code FROM M_AR_Location WITH (NOLOCK) WHERE CompanyID = '" & Replace(gCompanyID, "'", "''") & "' AND Fin_AR_Location_Code = '" & Replace(sFinCode, "'", "''") & "'"
            dsResult = clsConnection.gf_ExecuteDataset(sSQLCmd)
            If dsResult.Tables.Count > 0 Then
                dtResult = dsResult.Tables(0)
                If dtResult.Rows.Count > 0 Then
                    gf_RetrieveExistingCode = CStr(dtResult.Rows(0)("Code"))
                End If
                dtResult = Nothing

            End If
            dsResult = Nothing
        Catch ex As Exception
            gf_RetrieveExistingCode = ""
            Throw
        End Try
    End Function
#End Region

#Region "gf_DeleteRecord Two Parameters"

    ''' <summary>
    ''' Deletes the record with this key after writing a "Delete" audit entry that carries its
    ''' stored code. An empty key returns True without any database call. The reference count check
    ''' in the one-parameter gf_Validate is a separate call and is not run here.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef sFinCode As String, ByRef sFormName As String) As Boolean


        Dim sStoredProcedure As String
        Dim prmFinCode As SqlClient.SqlParameter
        Dim sOldDescription As String


        Try
            sOldDescription = ""
            gf_DeleteRecord = True

            If sFinCode = "" Then Exit Function


            prmFinCode = New SqlClient.SqlParameter("@Fin_AR_Location_Code", SqlDbType.Int)
            sStoredProcedure = "Finproc_M_AR_LocationDelete"
            prmFinCode.Value = sFinCode
            ' The code is looked up before the delete because afterwards the row, and with it the
            ' value for the audit entry, is gone.
            sOldDescription = gf_RetrieveExistingCode(sFinCode)

            If Not clsExtended.gf_AuditTrialInsert(sFormName, "", "", "", "", "", sOldDescription, "", "", "", "", "", "", "Delete", False) Then
                gf_DeleteRecord = False
                Exit Function
            End If

            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sStoredProcedure, prmFinCode)

        Catch ex As Exception
            gf_DeleteRecord = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

#End Region

#Region "gf_RetrieveRecord Three Parameters"
    ''' <summary>
    ''' Fills the two text boxes from the company's row with this key, passing each value through
    ''' clsExtended.IsDBStrNull. If no row matches, the boxes keep their current text and the result
    ''' is still True; False comes only from an exception.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, _
                                      ByRef txtMainCategoryCode As DrateTix.FMerge_TextBox, _
                                      ByRef txtDescription As DrateTix.FMerge_TextBox) As Boolean
        Dim dsResult As DataSet
        Dim sSQLCmd As String
        Dim dtResult As DataTable


        Try
            gf_RetrieveRecord = True
            dsResult = New DataSet


            sSQLCmd = "SELECT Code, Description FROM M_AR_Location WITH (NOLOCK) WHERE CompanyID = '" & Replace(gCompanyID, "'", "''") & "' AND Fin_AR_Location_Code = '" & Replace(sFinCode, "'", "''") & "'"
            dsResult = clsConnection.gf_ExecuteDataset(sSQLCmd)
            If dsResult.Tables.Count > 0 Then
                dtResult = dsResult.Tables(0)
                If dtResult.Rows.Count > 0 Then
                    With dtResult.Rows(0)
                        txtMainCategoryCode.Text = clsExtended.IsDBStrNull(.Item("Code"))
                        txtDescription.Text = clsExtended.IsDBStrNull(.Item("Description"))
                    End With
                End If
                dtResult = Nothing
            End If
            dsResult = Nothing
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_RetrieveRecord = False
        End Try
    End Function
#End Region

#Region "gf_ValidateUserSecurities One param"
    ''' <summary>
    ''' Uses blnIsSave to choose between the save and the delete permission check, both run for the
    ''' "MultiProfile" form key and the current UserGroupId. Any exception denies the action by
    ''' returning False.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean
        Try
            gf_ValidateUserSecurities = True

            If blnIsSave Then
                gf_ValidateUserSecurities = gf_ValidateAllowSaveForm("MultiProfile", UserGroupId)
            Else
                gf_ValidateUserSecurities = gf_ValidateAllowDeleteForm("MultiProfile", UserGroupId)
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False
        End Try
    End Function
#End Region
End Class
