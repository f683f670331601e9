Option Strict Off
Option Explicit On


Imports DrateTix
Imports System.Data
Imports System.Data.SqlClient

''' <summary>
''' Maintains rate-of-capital-allowance class records in M_AR_RateOfCapitalAllowance for the current
''' company (gCompanyID). It fills a summary grid, loads one record into edit boxes, validates
''' input, and saves or deletes records through stored procedures. Public overloads take form
''' controls. Private overloads run the duplicate-check query, the dependency-count procedure and
''' the lookup of a record's stored code and description. An empty sFinCode means a new record, and
''' a non-empty one names an existing Fin_Class_Code. Save and delete read the stored values first
''' so the audit-trail entry is written before the stored procedure runs.
''' </summary>
Public Class clsMARCAClass
    Inherits clsData
    Public Overrides Function gf_DeleteRecord() As Boolean
    End Function

    Public Overrides Function gf_IntializeForm() As Boolean
    End Function

    Public Overrides Function gf_RetrieveRecord() As System.Data.DataSet
        Dim dsTemp As System.Data.DataSet
    End Function

    Public Overrides Function gf_SaveRecord() As Boolean
    End Function

    Public Overrides Function gf_Validate() As Boolean
    End Function

    ''' <summary>
    ''' Lists every class for the company, sorted by description, and binds the first result table
    ''' to the wrapped grid. Rate columns come back already passed through dbo.Fin_TruncateNumber on
    ''' the server. Any failure, including a missing column name below, goes to the error handler
    ''' with its second argument set to True.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef dgvSummary As FMerge_DataGridView_Ext) As Boolean
        Dim dsTemp As DataSet
        Dim sSQL As String
        Try
            sSQL = "SELECT Fin_Class_Code, Code, Description, dbo.Fin_TruncateNumber(InitialAllowanceRate) AS InitialAllowanceRate, " & _
                "       dbo.Fin_TruncateNumber(AnnualAllowanceRate) AS AnnualAllowanceRate FROM M_AR_RateOfCapitalAllowance WITH (NOLOCK) WHERE " & _
                "CompanyID = '" & gCompanyID & "'" & _
                " ORDER BY Description"
            dsTemp = clsConnection.gf_ExecuteDataset(sSQL)
            With dgvSummary.dgvData
                .DataSource = dsTemp.Tables(0)
                .Refresh()
                ' The key column stays in the bound table and is only hidden from view.
                .Columns("Fin_Class_Code").Visible = False
                .Columns("Description").HeaderText = "Name of Class"
                .Columns("InitialAllowanceRate").HeaderText = "Initial Allowance Rate"
                .Columns("AnnualAllowanceRate").HeaderText = "Annual Allowance Rate"
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure, which marks only that control:
    ''' code filled, description filled, each rate within 0 to 100 inclusive, no space in the code,
    ''' then database uniqueness of code and then description. The first four checks set errors on
    ''' mdiMain.ErrorProvider. The space and duplicate checks use the ErrorProvider passed in.
    ''' Example: an initial rate of 120 marks txtIARate with PercentErr and returns False before any
    ''' query runs.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef ErrorProvider As System.Windows.Forms.ErrorProvider, ByRef txtCode As DrateTix.FMerge_TextBox, ByRef txtDescription As DrateTix.FMerge_TextBox, ByRef txtIARate As DrateTix.FMerge_NumberBox, ByRef txtAARate As DrateTix.FMerge_NumberBox, ByRef sFinCode As String) As Boolean
        Dim sCode As String
        Try
            gf_Validate = True
            ErrorProvider.Clear()
            If txtCode.Text.Trim() = "" Then
                mdiMain.ErrorProvider.SetError(txtCode, clsError.resourcesError.GetString("InvalidCode"))
                gf_Validate = False
                Exit Function
            End If
            If txtDescription.Text.Trim = "" Then
                mdiMain.ErrorProvider.SetError(txtDescription, clsError.resourcesError.GetString("RateClass"))
                gf_Validate = False
                Exit Function
            End If
            ' Both bounds are inclusive, so 0 and 100 are accepted.
            If clsExtended.IsDBNumberNull(txtIARate.Text) < 0 Or clsExtended.IsDBNumberNull(txtIARate.Text) > 100 Then
                mdiMain.ErrorProvider.SetError(txtIARate, clsError.resourcesError.GetString("PercentErr"))
                gf_Validate = False
                Exit Function
            End If
            If clsExtended.IsDBNumberNull(txtAARate.Text) < 0 Or clsExtended.IsDBNumberNull(txtAARate.Text) > 100 Then
                mdiMain.ErrorProvider.SetError(txtAARate, clsError.resourcesError.GetString("PercentErr"))
                gf_Validate = False
                Exit Function
            End If
            sCode = txtCode.Text
            If sCode.Contains(" ") Then
                ErrorProvider.SetError(txtCode, clsError.resourcesError.GetString("CodeWithSpace"))
                gf_Validate = False
                Exit Function
            End If
            ' iType 0 checks Code and iType 1 checks Description. sFinCode is passed on so the
            ' record being edited is not counted against itself.
            If gf_Validate(ErrorProvider, 0, txtCode, sFinCode) = False Then
                gf_Validate = False
                Exit Function
            End If
            If gf_Validate(ErrorProvider, 1, txtDescription, sFinCode) = False Then
                gf_Validate = False
                Exit Function
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_Validate = False
        End Try
    End Function

    ''' <summary>
    ''' Looks for another row in the same company whose Code (iType 0) or Description (any other
    ''' iType) equals the trimmed text. When sFinCode is non-empty, that row is excluded. Example:
    ''' while editing class 5 with code "A", a match found only on class 5 is filtered out, no rows
    ''' come back, and the result is True. Any row found sets RedundantName or redundantDescription
    ''' on the control and returns False. Exceptions also return False.
    ''' </summary>
    Private Overloads Function gf_Validate(ByRef ErrorProvider As System.Windows.Forms.ErrorProvider, ByRef iType As Integer, ByRef txtValidatedObj As DrateTix.FMerge_TextBox, ByRef sFinCode As String) As Boolean
        Dim dsTemp As DataSet
        Dim sSQL As String
        Dim sValidated As String
        Dim sError As String
        Try
            ErrorProvider.Clear()
            gf_Validate = True
            dsTemp = New DataSet
            sValidated = txtValidatedObj.Text.Trim()
            ' Doubling apostrophes keeps a value such as "Bob's" inside the quoted SQL literal.
            sValidated = sValidated.Replace("'", "''")
            sSQL = "SELECT * FROM M_AR_RateOfCapitalAllowance WITH (NOLOCK) WHERE CompanyID='" & gCompanyID & "' AND "
            If iType = 0 Then
                sSQL = sSQL & "Code = '" & sValidated & "'"
            Else
                sSQL = sSQL & "Description = '" & sValidated & "'"
            End If
            If sFinCode <> "" Then
                sSQL = sSQL & " AND Fin_Class_Code <> '" & sFinCode.Replace("'", "''") & "'"
            End If
            dsTemp = clsConnection.gf_ExecuteDataset(sSQL)
            With dsTemp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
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
                    End With
                End If
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_Validate = False
        End Try
    End Function

    ''' <summary>
    ''' Pre-delete check. An empty code returns False without a message. Otherwise the stored
    ''' procedure counts dependent data. A count above zero shows the DataDependencies message and
    ''' returns False. A failed procedure call also returns False, so deletion is blocked whenever
    ''' the count cannot be obtained.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef sFinCode As String) As Boolean
        Dim iCountValidated As Integer
        Try
            gf_Validate = True
            If sFinCode = "" Then
                gf_Validate = False
                Exit Function
            End If
            If gf_Validate(sFinCode, iCountValidated) = False Then
                gf_Validate = False
                Exit Function
            End If
            If iCountValidated > 0 Then
                gclsError.gf_ErrorHandler("DataDependencies", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Hand, True)
                gf_Validate = False
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_Validate = False
        End Try
    End Function

    ''' <summary>
    ''' Runs Finproc_M_AR_RateOfCapitalAllowanceDeleteValidated with the class code and company as
    ''' Int parameters, then reads the count from the output parameter. If that output comes back as
    ''' DBNull, CInt throws, and the Catch block turns this into False.
    ''' </summary>
    Private Overloads Function gf_Validate(ByRef sFinCode As String, ByRef iCountValidated As Integer) As Boolean
        Dim dsTemp As DataSet
        Dim pFinCode As SqlParameter
        Dim pCompanyID As SqlParameter
        Dim pCountValidated As SqlParameter
        Dim sStoreProcedure As String
        Try
            gf_Validate = True
            dsTemp = New DataSet
            sStoreProcedure = "Finproc_M_AR_RateOfCapitalAllowanceDeleteValidated"
            pFinCode = New SqlParameter("@Fin_Class_Code", SqlDbType.Int)
            pCompanyID = New SqlParameter("@CompanyID", SqlDbType.Int)
            pCountValidated = New SqlParameter("@iCountValidated", SqlDbType.Int)
            pFinCode.Value = sFinCode
            pCompanyID.Value = gCompanyID
            pCountValidated.Direction = ParameterDirection.Output
            Call clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sStoreProcedure, New SqlParameter() {pFinCode, pCompanyID, pCountValidated})
            iCountValidated = CInt(pCountValidated.Value)
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_Validate = False
        End Try

    End Function

    ''' <summary>
    ''' An empty sFinCode inserts through Finproc_M_AR_RateOfCapitalAllowanceInsert with an output
    ''' return-code parameter. Otherwise the stored code and description are fetched, a change
    ''' description is built, and Finproc_M_AR_RateOfCapitalAllowanceUpdate runs. The audit entry is
    ''' inserted before the stored procedure. If the audit insert fails, the procedure is not called
    ''' and False is returned.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef txtCode As DrateTix.FMerge_TextBox, ByRef txtDescription As DrateTix.FMerge_TextBox, ByRef txtIARate As DrateTix.FMerge_NumberBox, ByRef txtAARate As DrateTix.FMerge_NumberBox, ByRef sFinCode As String, ByRef sFormName As String) As Boolean
        Dim pCompanyID As SqlParameter
        Dim pCode As SqlParameter
        Dim pDescription As SqlParameter
        Dim pInitialAllowanceRate As SqlParameter
        Dim pAnnualAllowanceRate As SqlParameter
        Dim pReturnCode As SqlParameter
        Dim sStoreProcedure As String
        Dim iReturnCode As Integer
        Dim sAction As String
        Dim sAuditTrial As String
        Dim sDescription_Origin As String
        Dim sCode_Origin As String
        Try
            gf_SaveRecord = True
            sAction = ""
            sAuditTrial = ""
            sDescription_Origin = ""
            sCode_Origin = ""

            pCompanyID = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            pCode = New SqlParameter("@Code", SqlDbType.NVarChar, 20)
            pDescription = New SqlParameter("@Description", SqlDbType.NVarChar, 100)
            pInitialAllowanceRate = New SqlParameter("@InitialAllowanceRate", SqlDbType.Float)
            pAnnualAllowanceRate = New SqlParameter("@AnnualAllowanceRate", SqlDbType.Float)
            pReturnCode = New SqlParameter("@Fin_AR_M_ReturnCode", SqlDbType.Int)

            If sFinCode = "" Then
                'insert record
                sStoreProcedure = "Finproc_M_AR_RateOfCapitalAllowanceInsert"
                ' On insert the sixth parameter is an output named @Fin_AR_M_ReturnCode.
                pReturnCode.Direction = ParameterDirection.Output
                pReturnCode.Value = ""
                pReturnCode.Value = iReturnCode
                sAction = "Insert"

            Else
                'Get original value
                If gf_RetrieveRecord(sFinCode, sCode_Origin, sDescription_Origin) = False Then
                    gf_SaveRecord = False
                    Exit Function
                End If

                ' The stored value is compared exactly against the untrimmed text box value.
                ' Example: stored code "A" and typed "B" give Code has been change from "A" to
                ' "B". If the description is unchanged, that sentence is the only audit text.
                If sCode_Origin <> txtCode.Text Then
                    sAuditTrial = "Code has been change from """ & sCode_Origin & """ to """ & txtCode.Text & """"
                End If

                If sDescription_Origin <> txtDescription.Text Then
                    ' When both fields changed, the two sentences are separated by a new line.
                    If sAuditTrial <> "" Then
                        sAuditTrial = sAuditTrial & vbNewLine
                    End If
                    sAuditTrial = sAuditTrial & "Description has been change from """ & sDescription_Origin & """ to """ & txtDescription.Text & """"
                End If

                'Update record
                sStoreProcedure = "Finproc_M_AR_RateOfCapitalAllowanceUpdate"
                pReturnCode = New SqlParameter("@Fin_Class_Code", SqlDbType.Int)
                pReturnCode.Value = sFinCode
                sAction = "Update"
            End If
            pCompanyID.Value = gCompanyID
            pCode.Value = txtCode.Text
            pDescription.Value = txtDescription.Text
            ' Rates are stored using the same IsDBNumberNull conversion that validation used for
            ' the range check.
            pInitialAllowanceRate.Value = clsExtended.IsDBNumberNull(txtIARate.Text)
            pAnnualAllowanceRate.Value = clsExtended.IsDBNumberNull(txtAARate.Text)
            If clsExtended.gf_AuditTrialInsert(sFormName, "", "", "", "", "", pCode.Value, pDescription.Value, "", "", "", "", sAuditTrial, sAction, False) = False Then
                gf_SaveRecord = False
                Exit Function
            End If
            Call clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sStoreProcedure, New SqlParameter() {pCompanyID, pCode, pDescription, pInitialAllowanceRate, pAnnualAllowanceRate, pReturnCode})
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_SaveRecord = False
        End Try
    End Function

    ''' <summary>
    ''' An empty sFinCode returns True without deleting anything. Otherwise the stored code and
    ''' description are read for the audit entry, an audit row with action "Delete" and empty change
    ''' text is inserted, and then Finproc_M_AR_RateOfCapitalAllowanceDelete runs. A failed lookup
    ''' or a failed audit insert stops the delete and returns False.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef sFinCode As String, ByRef sFormName As String) As Boolean
        Dim pFinCode As SqlParameter
        Dim sStoreProcedure As String
        Dim sAuditCode As String
        Dim sAuditDescription As String
        Dim sAuditTrial As String
        Try
            sAuditCode = ""
            sAuditTrial = ""
            sAuditDescription = ""
            gf_DeleteRecord = True
            If sFinCode = "" Then Exit Function
            pFinCode = New SqlParameter("@Fin_Class_Code", SqlDbType.NVarChar, 20)
            If gf_RetrieveRecord(sFinCode, sAuditCode, sAuditDescription) = False Then
                gf_DeleteRecord = False
                Exit Function
            End If
            sStoreProcedure = "Finproc_M_AR_RateOfCapitalAllowanceDelete"
            pFinCode.Value = sFinCode

            If clsExtended.gf_AuditTrialInsert(sFormName, "", "", "", "", "", sAuditCode, sAuditDescription, "", "", "", "", sAuditTrial, "Delete", False) = False Then
                gf_DeleteRecord = False
                Exit Function
            End If
            Call clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sStoreProcedure, New SqlParameter() {pFinCode})
        Catch ex As Exception
            gf_DeleteRecord = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Copies Code and Description of the matching row into the ByRef arguments. If no row matches,
    ''' the arguments keep their incoming values and the result is still True. In gf_SaveRecord
    ''' those values are "", so every field then reads as changed from "". A DBNull field or a query
    ''' error returns False.
    ''' </summary>
    Private Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, ByRef sCode As String, ByRef sDescription As String) As Boolean
        Dim dsTemp As DataSet
        Dim sSQL As String
        Try
            gf_RetrieveRecord = True
            dsTemp = New DataSet
            sSQL = "SELECT Code, Description FROM M_AR_RateOfCapitalAllowance WITH (NOLOCK) WHERE CompanyID = '" & gCompanyID & "' AND Fin_Class_Code = '" & sFinCode.Replace("'", "''") & "'"
            dsTemp = clsConnection.gf_ExecuteDataset(sSQL)

            With dsTemp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            sCode = .Rows(0).Item("Code")
                            sDescription = .Rows(0).Item("Description")
                        End If
                    End With
                End If
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_RetrieveRecord = False
        End Try
    End Function

    ''' <summary>
    ''' Loads the record matching sClassID within the company into the four boxes. The rates are
    ''' formatted through clsExtended.FormatNumber with False. When no row matches, the boxes are
    ''' left as they were.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sClassID As String, ByRef txtCode As DrateTix.FMerge_TextBox, ByRef txtDescription As DrateTix.FMerge_TextBox, ByRef txtIARate As DrateTix.FMerge_NumberBox, ByRef txtAARate As DrateTix.FMerge_NumberBox) As Boolean
        Dim dsTemp As DataSet
        Dim sSQL As String
        Try
            sSQL = "SELECT * FROM M_AR_RateOfCapitalAllowance WITH (NOLOCK) WHERE Fin_Class_Code= '" & sClassID.Replace("'", "''") & "' AND CompanyID = '" & gCompanyID & "'"
            dsTemp = clsConnection.gf_ExecuteDataset(sSQL)
            If dsTemp.Tables(0).Rows.Count > 0 Then
                With dsTemp.Tables(0).Rows(0)
                    txtCode.Text = .Item("Code")
                    txtDescription.Text = .Item("Description")
                    txtIARate.Text = clsExtended.FormatNumber(.Item("InitialAllowanceRate"), False)
                    txtAARate.Text = clsExtended.FormatNumber(.Item("AnnualAllowanceRate"), False)
                End With
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' blnIsSave selects the save-permission check, and False selects the delete-permission check.
    ''' Both checks use the form key "MultiSetupClassCA" and the current UserGroupId. An exception
    ''' returns False, which denies the action.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean
        Try
            gf_ValidateUserSecurities = True

            If blnIsSave Then
                gf_ValidateUserSecurities = clsData.gf_ValidateAllowSaveForm("MultiSetupClassCA", UserGroupId)
            Else
                gf_ValidateUserSecurities = clsData.gf_ValidateAllowDeleteForm("MultiSetupClassCA", UserGroupId)
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False
        End Try
    End Function

End Class
