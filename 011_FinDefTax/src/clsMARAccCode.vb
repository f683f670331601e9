' Maintains the income and expenditure account codes of the current company. It fills the summary
' grid and the type lookups, validates the entry form, and saves, retrieves and deletes records
' through SQL text queries and stored procedures. The form passes its controls by reference, and
' the methods read from and write to them directly. The record key travels as the string sFinCode:
' an empty key means a new record (insert), and any other value names an existing row (update,
' retrieve, delete). Validation goes from blank-field checks, to duplicate checks against the
' table, to option rules for the NonDeductExpensesPD type only; save and delete write an
' audit-trail entry first and stop if that entry fails.
Imports FinDefTax.clsTrxARNonDeductExpensesPD
Public Class clsMARAccCode
    Inherits clsData

    ''' <summary>
    ''' Created with each instance of this class and used only to validate the percentage box when
    ''' the NonDeductExpensesPD type uses a percentage.
    ''' </summary>
    Private pclsTrxARNonDeductExpensesPD As New clsTrxARNonDeductExpensesPD()

    ''' <summary>
    ''' This base override has no body, so it returns False, the default Boolean; the working
    ''' deletion is the overload that takes the key and form name.
    ''' </summary>
    Public Overrides Function gf_DeleteRecord() As Boolean

    End Function

    Public Overrides Function gf_IntializeForm() As Boolean

    End Function

    ''' <summary>
    ''' Returns Nothing; records are loaded by the overload that fills the form controls.
    ''' </summary>
    Public Overrides Function gf_RetrieveRecord() As System.Data.DataSet
        Return Nothing
    End Function

    Public Overrides Function gf_SaveRecord() As Boolean

    End Function

    Public Overrides Function gf_Validate() As Boolean

    End Function

    ''' <summary>
    ''' Binds the summary grid to every code of the current company, joined to its category on
    ''' DataType = ParameterID. Only IncomeExpenditure parameters are kept, and rows are sorted by
    ''' Code, then GroupType. It then sets up the type lookup and the non-business income lookup.
    ''' Any exception goes to the shared error handler.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef dgvSummary As DrateTix.FMerge_DataGridView_Ext, ByRef cboType As DrateTix.FMerge_LookUp, ByRef cboNonBizIncome As DrateTix.FMerge_LookUp) As Boolean
        Try
            Dim strSQL As String
            Dim dstData As DataSet

            ' Single quotes in the company ID are doubled so that one cannot end the string
            ' literal early. The NOLOCK hint applies only to M_SystemAccCode, which is read
            ' without waiting on locks.
            strSQL = "SELECT Fin_AR_AccCode, Code, A.Description, GroupType, B.Description AS CategoryType " & _
                      "FROM M_AR_AccCode A INNER JOIN M_SystemAccCode B WITH (NOLOCK) ON DataType = ParameterID " & _
                      "WHERE CompanyID = '" & Replace(gCompanyID, "'", "''") & "' AND ParameterType = 'IncomeExpenditure' ORDER BY Code, GroupType"

            dstData = clsConnection.gf_ExecuteDataset(strSQL)
            ' The column names below must match the aliases in the SELECT. A missing name throws,
            ' and the error handler takes it.
            With dgvSummary.dgvData
                .DataSource = dstData.Tables(0)
                .Refresh()
                ' The key column stays in the bound table and is only hidden from view.
                .Columns("Fin_AR_AccCode").Visible = False
                .Columns("Code").HeaderText = "Code"
                .Columns("Code").Width = 100
                .Columns("Description").HeaderText = "Description"
                .Columns("Description").Width = 200
                .Columns("GroupType").HeaderText = "Category"
                .Columns("GroupType").Width = 100
                .Columns("CategoryType").HeaderText = "Category Type"
                .Columns("CategoryType").Width = 200
            End With

            ' Builds the type lookup from its query parts. The WHERE clause removes four
            ' ParameterIDs, so those four types can never be chosen for a code.
            With cboType
                .ConnectionString = clsConnection.strConnection
                .SetQuerry = "SELECT ParameterID, GroupType, Description FROM M_SystemAccCode WITH (NOLOCK)"
                .WhereClause = "WHERE ParameterType = 'IncomeExpenditure' AND " & _
                               "      ParameterID NOT IN ('DepnSys', 'DispGainLoss', 'FLIntExpNonHPIntSys', 'HPIntSys')"
                .OrderBy = "ORDER BY GroupType"
                .ReturnValue = "Description"
            End With


            ' Fills the non-business income lookup through the shared helper, which receives
            ' "NonBusinessIncome" as its selector.
            clsARExtended.gs_ARTranxInitializeARAcc(cboNonBizIncome, "NonBusinessIncome")


        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure, so the ErrorProvider shows one
    ''' error at a time. It is cleared first so that marks from an earlier attempt go away. sFinCode
    ''' is the key of the record being edited, or empty for a new one; it lets the duplicate checks
    ''' skip the record itself. The method returns True only when every check that applies passes,
    ''' and False on any exception.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef ErrorProvider As System.Windows.Forms.ErrorProvider, _
                                ByRef txtCode As DrateTix.FMerge_TextBox, _
                                ByRef txtDescription As DrateTix.FMerge_TextBox, _
                                ByRef cboType As DrateTix.FMerge_LookUp, _
                                ByRef sFinCode As String, _
                                ByRef chkOffSet As System.Windows.Forms.CheckBox, _
                                ByRef cboBizIncome As DrateTix.FMerge_LookUp, _
                                ByRef chkDeductAggregateIncome As System.Windows.Forms.CheckBox, _
                                ByRef chkUsePercentage As System.Windows.Forms.CheckBox, _
                                ByRef txtNonDeductExpPercentageOffset As DrateTix.FMerge_NumberBox, _
                                ByRef chkPartialAllowable As System.Windows.Forms.CheckBox) As Boolean
        Try
            Dim bValidated As Boolean
            Dim strAccType As String
            Dim iCheckBox As Integer
            Dim sCode As String

            ErrorProvider.Clear()
            bValidated = True
            iCheckBox = 0
            If txtCode.Text.Trim = "" Then
                ErrorProvider.SetError(txtCode, clsError.resourcesError.GetString("InvalidCode"))
                bValidated = False
                GoTo sExit
            End If

            If txtDescription.Text.Trim = "" Then
                ErrorProvider.SetError(txtDescription, clsError.resourcesError.GetString("InvalidDesc"))
                bValidated = False
                GoTo sExit
            End If

            ' The space check sits in the Else of this test, so it runs only after code,
            ' description and type are all filled. The code is not trimmed here: "AB " passes the
            ' blank check but fails on its trailing space.
            If cboType.Text.Trim = "" Then
                ErrorProvider.SetError(cboType, clsError.resourcesError.GetString("InvalidARAccDesc"))
                bValidated = False
                GoTo sExit
            Else
                sCode = txtCode.Text()
                If sCode.Contains(" ") Then
                    ErrorProvider.SetError(txtCode, clsError.resourcesError.GetString("CodeWithSpace"))
                    bValidated = False
                    GoTo sExit
                End If
            End If

            ' The type is compared by the ParameterID value read through the lookup, not by the
            ' text the lookup shows.
            strAccType = cboType.Text("ParameterID")
            ' Runs the duplicate check on the code first (type 0), then on the description (type
            ' 1). The helper clears the ErrorProvider too, which loses nothing because every
            ' earlier check has already passed.
            If Not gf_Validate(ErrorProvider, 0, txtCode, sFinCode) Then
                bValidated = False
                GoTo sExit
            Else
                If Not gf_Validate(ErrorProvider, 1, txtDescription, sFinCode) Then
                    bValidated = False
                    GoTo sExit
                Else
                    ' The option checkboxes matter only for NonDeductExpensesPD. For any other
                    ' type these rules are skipped, and saving sends zeros for the options.
                    If strAccType = "NonDeductExpensesPD" Then
                        iCheckBox = 0

                        ' Offset, deduct-aggregate-income and partial-allowable are mutually
                        ' exclusive. If offset and partial allowable are both checked, the count
                        ' is 2, which is above 1, so all three boxes are marked. Use-percentage is
                        ' not counted and may go with any of them.
                        If chkOffSet.Checked Then
                            iCheckBox = iCheckBox + 1
                        End If

                        If chkDeductAggregateIncome.Checked Then
                            iCheckBox = iCheckBox + 1
                        End If

                        If chkPartialAllowable.Checked Then
                            iCheckBox = iCheckBox + 1
                        End If

                        If iCheckBox > 1 Then
                            ErrorProvider.SetError(chkPartialAllowable, clsError.resourcesError.GetString("InvalidOneCheckBoxOnly"))
                            ErrorProvider.SetError(chkOffSet, clsError.resourcesError.GetString("InvalidOneCheckBoxOnly"))
                            ErrorProvider.SetError(chkDeductAggregateIncome, clsError.resourcesError.GetString("InvalidOneCheckBoxOnly"))
                            bValidated = False
                            GoTo sExit
                        End If

                        ' An offset needs an account chosen in cboBizIncome, whose key is saved as
                        ' the offset code.
                        If chkOffSet.Checked = True Then
                            If cboBizIncome.Text.Trim = "" Then
                                ErrorProvider.SetError(cboBizIncome, clsError.resourcesError.GetString("InvalidOffsetNonBizIncomeCode"))
                                bValidated = False
                                GoTo sExit
                            End If
                        End If

                        ' Partial allowable needs use-percentage to be checked as well.
                        If chkPartialAllowable.Checked = True Then
                            If chkUsePercentage.Checked = False Then
                                ErrorProvider.SetError(chkUsePercentage, clsError.resourcesError.GetString("InvalidUsePercentage"))
                                bValidated = False
                                GoTo sExit
                            End If
                        End If

                        ' Whenever use-percentage is checked, the percentage box is checked by the
                        ' other class's validator, called with True.
                        If chkUsePercentage.Checked Then
                            If Not pclsTrxARNonDeductExpensesPD.gf_Validate(ErrorProvider, txtNonDeductExpPercentageOffset, True) Then
                                bValidated = False
                                GoTo sExit
                            End If
                        End If

                    End If
                End If
            End If
' Every failing check jumps here with bValidated set to False.
sExit:
            Return bValidated
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            ' Assigning to the function name sets the result, because the Return above is not
            ' reached after an exception.
            gf_Validate = False
        End Try
    End Function

    ''' <summary>
    ''' Checks for a duplicate in M_AR_AccCode for the current company: iType 0 compares Code, and
    ''' any other value compares Description. The text is trimmed and its quotes doubled. Any
    ''' matching row marks the control and returns False. For example, editing key 12 with its own
    ''' code "SALES" finds only row 12, which is excluded, so the check passes; a new record, with
    ''' an empty key, entering "SALES" finds row 12 and fails with RedundantName.
    ''' </summary>
    Private Overloads Function gf_Validate(ByRef ErrorProvider As System.Windows.Forms.ErrorProvider, _
                                ByRef iType As Integer, _
                                ByRef txtValidatedObj As DrateTix.FMerge_TextBox, _
                                ByRef sFinCode As String) As Boolean
        Try
            Dim strSQL As String
            Dim rdData As DataSet
            Dim strValue As String
            Dim strMessage As String

            ' This clears every mark on the provider, including any set by the caller before this
            ' call.
            ErrorProvider.Clear()
            gf_Validate = True

            rdData = New DataSet
            strValue = txtValidatedObj.Text.Trim

            strValue = strValue.Replace("'", "''")

            strSQL = "SELECT * FROM M_AR_AccCode WITH (NOLOCK) WHERE CompanyID='" & Replace(gCompanyID, "'", "''") & "' AND "
            If iType = 0 Then
                strSQL = strSQL & "Code = '" & strValue & "'"
            Else
                strSQL = strSQL & "Description = '" & strValue & "' "
            End If

            ' Leaves out the record being edited, so a record does not count as a duplicate of
            ' itself; a new record has no key and is compared against all rows.
            If sFinCode <> "" Then
                strSQL = strSQL & " AND Fin_AR_AccCode <> '" & Replace(sFinCode, "'", "''") & "'"
            End If

            rdData = clsConnection.gf_ExecuteDataset(strSQL)
            With rdData
                ' An empty result means no duplicate, and the result keeps the True set at the
                ' start.
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            strMessage = ""
                            If iType = 0 Then
                                strMessage = "RedundantName"
                            Else
                                strMessage = "redundantDescription"
                            End If
                            ErrorProvider.SetError(txtValidatedObj, clsError.resourcesError.GetString(strMessage))
                            gf_Validate = False
                            GoTo ProcessExit
                        End If
                    End With
                End If
            End With
ProcessExit:
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_Validate = False
        End Try


    End Function
    ''' <summary>
    ''' Decides whether a code may be deleted. An empty key fails at once, with no query. Otherwise
    ''' the usage count comes from the stored procedure. A count above zero shows the
    ''' MainCategoryUsed message with a Stop icon and returns False, and so does a failed count
    ''' lookup.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef sCode As String) As Boolean
        Try
            Dim iCountValidated As Integer

            gf_Validate = True
            If sCode = "" Then
                gf_Validate = False
                ' Exit Try jumps to End Try, so the False result stands.
                Exit Try
            End If

            iCountValidated = 0
            If Not gf_Validate(sCode, iCountValidated) Then
                gf_Validate = False
                Exit Try
            End If

            If iCountValidated > 0 Then
                gclsError.gf_ErrorHandler("MainCategoryUsed", _
                                               System.Windows.Forms.MessageBoxButtons.OK, _
                                               System.Windows.Forms.MessageBoxIcon.Stop, _
                                               True)
                gf_Validate = False
                Exit Try
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_Validate = False
        End Try
    End Function

    ''' <summary>
    ''' Runs Finproc_M_AR_AccCodeDeleteValidated with the key and the company as Int parameters and
    ''' reads back the output count of uses. If the call throws, the method returns False, and
    ''' iCountValidated keeps the value the caller passed in.
    ''' </summary>
    Private Overloads Function gf_Validate(ByRef sFinCode As String, ByRef iCountValidated As Integer) As Boolean
        Try
            Dim dstValidate As DataSet
            Dim prmARAccCode As System.Data.SqlClient.SqlParameter
            Dim prmCompanyID As System.Data.SqlClient.SqlParameter
            Dim prmCountValidated As System.Data.SqlClient.SqlParameter
            Dim strProcName As String

            gf_Validate = True
            dstValidate = New DataSet
            strProcName = "Finproc_M_AR_AccCodeDeleteValidated"

            prmARAccCode = New System.Data.SqlClient.SqlParameter("@Fin_AR_AccCode", SqlDbType.Int)
            prmCompanyID = New System.Data.SqlClient.SqlParameter("@CompanyID", SqlDbType.Int)
            prmCountValidated = New System.Data.SqlClient.SqlParameter("@iCountValidated", SqlDbType.Int)

            prmARAccCode.Value = sFinCode
            prmCompanyID.Value = gCompanyID
            prmCountValidated.Direction = ParameterDirection.Output

            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, strProcName, prmARAccCode, prmCompanyID, prmCountValidated)
            ' CInt throws if the procedure leaves the output as DBNull; the Catch then turns that
            ' into False.
            iCountValidated = CInt(prmCountValidated.Value)

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_Validate = False
        End Try
    End Function

    ''' <summary>
    ''' An empty key returns True and does nothing. Otherwise the old code is read for the audit
    ''' text, an audit entry with action "Delete" is written, and only then does the delete
    ''' procedure run. If the audit fails, the method returns False and nothing is deleted. Usage is
    ''' not checked here; the gf_Validate(sCode) overload reports it.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef sFinCode As String, ByRef sFormName As String) As Boolean
        Try
            Dim prmARAccCode As System.Data.SqlClient.SqlParameter
            Dim strProcName As String
            Dim sOldCode As String

            sOldCode = ""
            gf_DeleteRecord = True
            If sFinCode = "" Then Exit Try


            prmARAccCode = New System.Data.SqlClient.SqlParameter("@Fin_AR_AccCode", SqlDbType.Int)
            strProcName = "Finproc_M_AR_AccCodeDelete"

            prmARAccCode.Value = sFinCode
            ' The code is read before the delete, because once the row is gone this lookup would
            ' return an empty string.
            sOldCode = gf_RetrieveExistingCode(sFinCode)
            ' The colon puts both statements in the single-line If, so an audit failure sets False
            ' and leaves the method before the delete.
            If clsExtended.gf_AuditTrialInsert(sFormName, "", "", "", "", "", sOldCode, "", "", "", "", "", "", "Delete", False) = False Then gf_DeleteRecord = False : Exit Try
            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, strProcName, prmARAccCode)

        Catch ex As Exception
            gf_DeleteRecord = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Inserts when sFinCode is empty and updates otherwise. It builds the parameters, sets the
    ''' option values by type, writes the audit entry and runs the procedure. It does no validation
    ''' of its own. It returns True unless the audit fails or an exception occurs.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef sFinCode As String, _
                                  ByRef txtCode As DrateTix.FMerge_TextBox, _
                                  ByRef txtDescription As DrateTix.FMerge_TextBox, _
                                  ByRef cboType As DrateTix.FMerge_LookUp, _
                                  ByRef chkOffSet As System.Windows.Forms.CheckBox, _
                                  ByRef cboBizIncome As DrateTix.FMerge_LookUp, _
                                  ByRef chkUsePercentage As System.Windows.Forms.CheckBox, _
                                  ByRef txtNonDeductExpPercentageOffset As DrateTix.FMerge_NumberBox, _
                                  ByRef chkDeductAggregateIncome As System.Windows.Forms.CheckBox, _
                                  ByRef sFormName As String, _
                                  ByRef chkPartialAllowable As System.Windows.Forms.CheckBox) As Boolean
        Try
            Dim prmARAccCode As System.Data.SqlClient.SqlParameter
            Dim prmCompanyID As System.Data.SqlClient.SqlParameter
            Dim prmCode As System.Data.SqlClient.SqlParameter
            Dim prmDesc As System.Data.SqlClient.SqlParameter
            Dim prmType As System.Data.SqlClient.SqlParameter
            Dim prmOffSet As System.Data.SqlClient.SqlParameter
            Dim prmSetupUsePercentage As System.Data.SqlClient.SqlParameter
            Dim prmSetupNonDeductExpPercentageOffset As System.Data.SqlClient.SqlParameter
            Dim prmDeductAggregateIncome As System.Data.SqlClient.SqlParameter
            Dim prmPartialAllowable As System.Data.SqlClient.SqlParameter
            Dim strProcName As String
            Dim strAction As String
            Dim strActDesc As String
            Dim sOldCode As String

            gf_SaveRecord = True
            strAction = ""
            strActDesc = ""
            sOldCode = ""

            prmCompanyID = New System.Data.SqlClient.SqlParameter("@CompanyID", SqlDbType.Int)
            prmCode = New System.Data.SqlClient.SqlParameter("@Code", SqlDbType.NVarChar, 20)
            prmDesc = New System.Data.SqlClient.SqlParameter("@Description", SqlDbType.NVarChar, 100)
            prmType = New System.Data.SqlClient.SqlParameter("@DataType", SqlDbType.NVarChar, 20)
            prmOffSet = New System.Data.SqlClient.SqlParameter("@Fin_AR_Offset_AccCode", SqlDbType.Int)
            prmSetupUsePercentage = New System.Data.SqlClient.SqlParameter("@SetupUsePercentage", SqlDbType.Bit)
            prmSetupNonDeductExpPercentageOffset = New System.Data.SqlClient.SqlParameter("@SetupNonDeductExpPercentageOffset", SqlDbType.Decimal)
            prmDeductAggregateIncome = New System.Data.SqlClient.SqlParameter("@SetupDeductAggregateIncome", SqlDbType.Bit)
            prmPartialAllowable = New System.Data.SqlClient.SqlParameter("@SetupPartialAllowable", SqlDbType.Bit)
            prmARAccCode = New System.Data.SqlClient.SqlParameter("@Fin_AR_M_ReturnCode", SqlDbType.Int)

            ' On insert, the key parameter is the output @Fin_AR_M_ReturnCode. The empty-string
            ' value is replaced at once by 0.
            If sFinCode = "" Then
                strProcName = "Finproc_M_AR_AccCodeInsert"
                prmARAccCode.Direction = ParameterDirection.Output
                prmARAccCode.Value = "" : prmARAccCode.Value = 0
                strAction = "Insert"
            Else
                ' On update, the stored code is compared with the form's code to write the audit
                ' text. For example, renaming "A1" to "A2" gives: Code has been change from "A1"
                ' to "A2". An unchanged code leaves the text empty.
                sOldCode = gf_RetrieveExistingCode(sFinCode)
                If sOldCode <> txtCode.Text Then
                    strActDesc = "Code has been change from """ & sOldCode & """ to """ & txtCode.Text & """"
                End If
                strProcName = "Finproc_M_AR_AccCodeUpdate"
                ' Swaps in a new input parameter named @Fin_AR_AccCode that carries the existing
                ' key. The insert-time output parameter is not used on this path.
                prmARAccCode = New System.Data.SqlClient.SqlParameter("@Fin_AR_AccCode", SqlDbType.Int)
                prmARAccCode.Value = sFinCode
                strAction = "Update"
            End If

            prmCompanyID.Value = gCompanyID
            prmCode.Value = txtCode.Text()
            prmDesc.Value = txtDescription.Text()
            prmType.Value = cboType.Text("ParameterID")

            If prmType.Value = "NonDeductExpensesPD" Then
                If chkOffSet.Checked Then
                    prmOffSet.Value = cboBizIncome.Text("Fin_AR_AccCode")
                    prmSetupUsePercentage.Value = chkUsePercentage.Checked
                    prmSetupNonDeductExpPercentageOffset.Value = clsExtended.IsDBNumberNull(txtNonDeductExpPercentageOffset.Text)
                    prmDeductAggregateIncome.Value = 0
                    prmPartialAllowable.Value = 0
                Else
                    prmOffSet.Value = 0
                    If chkDeductAggregateIncome.Checked = False And chkPartialAllowable.Checked = False Then
                        prmSetupUsePercentage.Value = False
                        prmSetupNonDeductExpPercentageOffset.Value = 0
                    Else
                        prmSetupUsePercentage.Value = chkUsePercentage.Checked
                        prmSetupNonDeductExpPercentageOffset.Value = clsExtended.IsDBNumberNull(txtNonDeductExpPercentageOffset.Text)
                    End If
                End If
                prmDeductAggregateIncome.Value = chkDeductAggregateIncome.Checked
                prmPartialAllowable.Value = chkPartialAllowable.Checked
            Else
                prmOffSet.Value = 0
                prmSetupUsePercentage.Value = 0
                prmSetupNonDeductExpPercentageOffset.Value = 0
                prmDeductAggregateIncome.Value = 0
                prmPartialAllowable.Value = 0
            End If

            ' The audit records the new code, the action (Insert or Update) and the change text. A
            ' failed audit ends the save before the procedure runs.
            If clsExtended.gf_AuditTrialInsert(sFormName, "", "", "", "", "", prmCode.Value, "", "", "", "", "", strActDesc, strAction, False) = False Then gf_SaveRecord = False : Exit Try
            ' Both procedures get the same parameter list; only the key parameter differs in its
            ' name and direction.
            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, strProcName, prmCompanyID, prmCode, prmDesc, prmType, prmOffSet, prmSetupUsePercentage, prmSetupNonDeductExpPercentageOffset, prmDeductAggregateIncome, prmPartialAllowable, prmARAccCode)

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_SaveRecord = False
        End Try
    End Function

    ''' <summary>
    ''' Returns the stored Code for the key within the current company, or an empty string when no
    ''' row matches. Save and delete use it for their audit text.
    ''' </summary>
    Private Function gf_RetrieveExistingCode(ByRef sFinCode As String) As String
        Try
            Dim dstData As New DataSet
            Dim strSQL As String
            gf_RetrieveExistingCode = ""

            strSQL = "SELECT Code FROM M_AR_AccCode WITH (NOLOCK) WHERE CompanyID = '" & Replace(gCompanyID, "'", "''") & "' AND Fin_AR_AccCode = '" & Replace(sFinCode, "'", "''") & "'"

            dstData = clsConnection.gf_ExecuteDataset(strSQL)

            With dstData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            gf_RetrieveExistingCode = CStr(.Rows(0)("Code"))
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            ' An error is passed on, so no audit entry is written with an empty old code.
            gf_RetrieveExistingCode = ""
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Loads one record by its key into the form; this query filters on the key alone, not on the
    ''' company. If no row comes back, the controls keep what they held. After loading, the usage
    ''' count is fetched, and a code that is in use has its type lookup disabled. The method returns
    ''' True unless an exception occurs.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, _
                                      ByRef txtCode As DrateTix.FMerge_TextBox, _
                                      ByRef txtDescription As DrateTix.FMerge_TextBox, _
                                      ByRef cboType As DrateTix.FMerge_LookUp, _
                                      ByRef chkOffSet As System.Windows.Forms.CheckBox, _
                                      ByRef cboBizIncome As DrateTix.FMerge_LookUp, _
                                      ByRef chkUsePercentage As System.Windows.Forms.CheckBox, _
                                      ByRef txtNonDeductExpPercentageOffset As DrateTix.FMerge_NumberBox, _
                                      ByRef chkDeductAggregateIncome As System.Windows.Forms.CheckBox, _
                                      ByRef chkPartialAllowable As System.Windows.Forms.CheckBox) As Boolean
        Try
            Dim rdData As DataSet
            Dim strSQL As String
            Dim iCountValidated As Integer

            gf_RetrieveRecord = True
            rdData = New DataSet

            strSQL = "SELECT Code, Description, DataType, Fin_AR_Offset_AccCode, SetupUsePercentage, SetupNonDeductExpPercentageOffset, " & _
                       "       SetupDeductAggregateIncome, SetupPartialAllowable FROM M_AR_AccCode WITH (NOLOCK) WHERE Fin_AR_AccCode = '" & Replace(sFinCode, "'", "''") & "'"

            rdData = clsConnection.gf_ExecuteDataset(strSQL)
            With rdData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            With .Rows(0)

                                txtCode.Text = clsExtended.IsDBStrNull(.Item("Code"))
                                txtDescription.Text = clsExtended.IsDBStrNull(.Item("Description"))
                                ' Positions the type lookup on the stored DataType, matched on the
                                ' ParameterID column.
                                cboType.ReturnID(clsExtended.IsDBStrNull(.Item("DataType")), "ParameterID")

                                If clsExtended.IsDBStrNull(.Item("DataType")) = "NonDeductExpensesPD" Then
                                    ' A stored offset key other than 0 checks the offset box and
                                    ' selects that account in cboBizIncome; otherwise the box is
                                    ' cleared and the lookup text emptied.
                                    If clsExtended.IsDBNumberNothing(.Item("Fin_AR_Offset_AccCode")) <> 0 Then
                                        chkOffSet.Checked = True
                                        cboBizIncome.ReturnID(clsExtended.IsDBStrNull(.Item("Fin_AR_Offset_AccCode")), "Fin_AR_AccCode")
                                    Else
                                        chkOffSet.Checked = False
                                        cboBizIncome.Text = ""
                                    End If
                                    chkUsePercentage.Checked = clsExtended.IsDBBitNull(.Item("SetupUsePercentage"))
                                    txtNonDeductExpPercentageOffset.Text = CStr(DrateTix.clsExtend.gf_NumBoxFormatNumber(clsExtended.IsDBNumberNull(.Item("SetupNonDeductExpPercentageOffset"))))
                                    chkDeductAggregateIncome.Checked = clsExtended.IsDBBitNull(.Item("SetupDeductAggregateIncome"))
                                    chkPartialAllowable.Checked = clsExtended.IsDBBitNull(.Item("SetupPartialAllowable"))
                                Else
                                    chkOffSet.Checked = False
                                    cboBizIncome.Text = ""
                                    chkUsePercentage.Checked = False
                                    txtNonDeductExpPercentageOffset.Text = "0"
                                    chkDeductAggregateIncome.Checked = False
                                    chkPartialAllowable.Checked = False
                                End If
                            End With
                        End If
                    End With
                End If
            End With

            iCountValidated = 0
            ' The result is ignored here. If the lookup fails, the count stays at 0 and the type
            ' lookup remains enabled.
            gf_Validate(sFinCode, iCountValidated)

            If iCountValidated > 0 Then
                cboType.Enabled = False
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_RetrieveRecord = False
        End Try
    End Function

    ''' <summary>
    ''' When blnIsSave is True, the save permission of the user's group for "MultiIncomeExp" is
    ''' checked; when it is False, the delete permission is checked. Any exception returns False.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean
        Try
            gf_ValidateUserSecurities = True
            If blnIsSave Then
                gf_ValidateUserSecurities = gf_ValidateAllowSaveForm("MultiIncomeExp", UserGroupId)
            Else
                gf_ValidateUserSecurities = gf_ValidateAllowDeleteForm("MultiIncomeExp", UserGroupId)
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False
        End Try

    End Function
End Class
