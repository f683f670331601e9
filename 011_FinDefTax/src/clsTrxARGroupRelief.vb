' Backs a group relief entry screen. It loads the current company's group relief rows for the
' current fiscal year into a summary grid, and it reads, validates, saves and deletes one row
' keyed by business source and relief type. A row is identified by a Fin_AR_GroupReliefCode
' carried in sFinCode, and an empty string means there is no stored row. The usual flow is to
' resolve sFinCode from the two lookups, load the description and amount, validate, then save: an
' empty code inserts and a filled code updates. Saves and deletes write an audit trail entry
' before calling their stored procedure.
Imports DrateTix
Imports FMergeExtension.clsExtended
Imports System.Data.SqlClient
Imports FMergeExtension.clsARExtended

Public Class clsTrxARGroupRelief
    Inherits clsData

#Region "Overrides"
    ''' <summary>
    ''' These base overrides have empty bodies, so each returns its type's default value: False for
    ''' the Boolean ones and Nothing for gf_RetrieveRecord. The screen works through the overloads
    ''' below.
    ''' </summary>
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
#End Region

#Region "Public Sub"
    ''' <summary>
    ''' Fills the summary grid and sets up the year box and both lookups. The inner joins mean a
    ''' relief row only appears if its business source and its GROUPRELIEF parameter both exist. The
    ''' grid columns are then looked up by the aliases in this SELECT, so renaming an alias would
    ''' break the column setup below.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef dgvSummary As FMerge_DataGridView_Ext, _
                                    ByRef txtYear As FMerge_TextBox, ByRef cboBizSource As FMerge_LookUp, ByRef cboTypeGroupRelief As FMerge_LookUp) As Boolean
        Try
            Dim selectCmd As String = "SELECT Fin_AR_GroupReliefCode, C.Code, C.Description, B.Description AS GroupReliefType" & _
                                        " FROM Trx_AR_GroupRelief A WITH (NOLOCK)" & _
                                        " INNER JOIN M_SystemParameter B WITH (NOLOCK) ON " & _
                                        "     A.GroupReliefType = B.ParameterID " & _
                                        "     INNER JOIN M_AR_BizSource C WITH (NOLOCK) ON A.Fin_AR_BizSource_Code = C.Fin_AR_BizSource_Code" & _
                                        " WHERE A.CompanyID = @CompanyID" & _
                                        " AND ParameterType = 'GROUPRELIEF'" & _
                                        vbTab & "AND       FiscalYear = @FiscalYear" & _
                                        " ORDER BY C.Code, B.Description"
            Dim dstTemp As DataSet

            ' Both values are sent as NVarChar text by lf_TextParameter, so the database converts
            ' them when comparing them with the table's columns.
            dstTemp = lf_ExecuteDataset(selectCmd, _
                                        lf_TextParameter("@CompanyID", gCompanyID), _
                                        lf_TextParameter("@FiscalYear", gCurrentYear))

            With dgvSummary.dgvData
                .DataSource = dstTemp.Tables(0)
                .Refresh()
                ' The key column stays in the bound table so a selected grid row can still supply
                ' its Fin_AR_GroupReliefCode, but it is not shown to the user.
                .Columns("Fin_AR_GroupReliefCode").Visible = False
                .Columns("Code").HeaderText = "Business Source Code"
                .Columns("Code").Width = 120

                .Columns("Description").HeaderText = "Business Source Description"
                .Columns("Description").Width = 220

                .Columns("GroupReliefType").HeaderText = "Type Of Group Relief"
                .Columns("GroupReliefType").Width = 220

            End With

            txtYear.Text = gCurrentYear
            ' The two Boolean arguments are passed straight through to the shared business source
            ' setup; their meaning is defined there.
            gs_ARTranxInitializeBiz(cboBizSource, True, False)
            ' Configures the relief type lookup to list every GROUPRELIEF parameter by
            ' description. Elsewhere in this class the ParameterID of the selection is what gets
            ' stored and queried.
            With cboTypeGroupRelief
                .ConnectionString = strConnection
                .SetQuerry = "SELECT ParameterID, Description FROM M_SystemParameter WITH (NOLOCK)"
                .WhereClause = "WHERE ParameterType = 'GROUPRELIEF'"
                .OrderBy = "ORDER BY Description"
                .ReturnValue = "Description"
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function
    ''' <summary>
    ''' Loads the stored description and amount for the selected business source and relief type,
    ''' then refreshes the adjusted income figure. If no row matches, the description and amount
    ''' boxes are left as they were, not cleared.
    ''' </summary>
    Public Sub gs_RetrieveRecordIncludeBalBF(ByRef cboBizSource As FMerge_LookUp, ByRef cboTypeGroupRelief As FMerge_LookUp, _
                                        ByRef txtSurrenderOrClaimCom As FMerge_TextBox, ByRef txtAmount As FMerge_NumberBox, _
                                        ByRef txtAdjIncome As FMerge_NumberBox)

        Dim dstTemp As DataSet
        Dim selectCmd As String
        Try

            dstTemp = New DataSet
            selectCmd = "SELECT *" & _
                    " FROM Trx_AR_GroupRelief WITH (NOLOCK)" & _
                    " WHERE CompanyID = @CompanyID" & _
                    " AND FiscalYear = @FiscalYear" & _
                    " AND       Fin_AR_BizSource_Code = @BizSourceCode" & _
                    " AND       GroupReliefType = @GroupReliefType"

            ' The lookups' Fin_AR_BizSource_Code and ParameterID values form the key together with
            ' company and year.
            dstTemp = lf_ExecuteDataset(selectCmd, _
                                        lf_TextParameter("@CompanyID", gCompanyID), _
                                        lf_TextParameter("@FiscalYear", gCurrentYear), _
                                        lf_TextParameter("@BizSourceCode", cboBizSource.Text("Fin_AR_BizSource_Code")), _
                                        lf_TextParameter("@GroupReliefType", cboTypeGroupRelief.Text("ParameterID")))

            With dstTemp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            txtSurrenderOrClaimCom.Text = IsDBStrNull(.Rows(0)("Description"))
                            ' The stored amount is shown with all of its decimals, so saving it
                            ' back from this box keeps the same value.
                            txtAmount.Text = Convert.ToString(IsDBNumberNull(.Rows(0)("Amount")))
                        End If
                    End With
                End If
            End With

            ' Runs whether or not a stored row was found, because the adjusted income depends only
            ' on the business source and year. An exception in the query above skips this call.
            getAdjustedIncomeLosses(cboBizSource, txtAdjIncome)
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Asks the computation procedure for the adjusted income or loss of one business source in the
    ''' current year, and reads it back through a text output parameter.
    ''' </summary>
    Private Sub getAdjustedIncomeLosses(ByRef cboBizSource As FMerge_LookUp, ByRef txtAdjIncome As FMerge_NumberBox)
        Try
            Dim sCommand As String
            Dim sCompanyID As New SqlParameter("@sCompanyID", SqlDbType.NVarChar, 20)
            Dim sYear As New SqlParameter("@sYear", SqlDbType.NVarChar, 20)
            Dim nBizSourceCode As New SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.Int)
            Dim nAdjIncomeLosses As New SqlParameter("@nAdjIncomeLosses", SqlDbType.NVarChar, 25)

            sCompanyID.Value = gCompanyID
            sYear.Value = gCurrentYear
            nBizSourceCode.Value = cboBizSource.Text("Fin_AR_BizSource_Code")
            nAdjIncomeLosses.Direction = ParameterDirection.Output

            sCommand = "Finproc_Trx_AR_GroupRelief_Computation"

            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sCommand, _
                                        sCompanyID, sYear, nBizSourceCode, nAdjIncomeLosses)
            ' FormatNumber with False as the digit count rounds to a whole number in the regional
            ' format. For example, 1234.4 shows as 1,234 under comma grouping.
            txtAdjIncome.Text = FormatNumber(IsDBNumberNull(nAdjIncomeLosses.Value), False)
        Catch ex As Exception
            ' Clears the box on failure so a figure from an earlier business source is not left on
            ' screen.
            txtAdjIncome.Text = ""
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Runs its checks in a fixed order and stops at the first failure: AR profile, business
    ''' source, relief type, duplicate key, then description. When sFinCode is filled, the current
    ''' record is excluded so an edit is not reported as a duplicate of itself.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef ErrorProvider As ErrorProvider, ByRef sFinCode As String, _
                                ByRef cboTypeGroupRelief As FMerge_LookUp, ByRef cboBizSource As FMerge_LookUp, _
                                ByRef txtSurrenderOrClaimCom As FMerge_TextBox) As Boolean
        Dim dstTemp As DataSet
        Dim selectCmd As String
        Try
            gf_Validate = True
            ' Only the passed-in provider is cleared here; the relief type and description errors
            ' below are set on mdiMain.ErrorProvider.
            ErrorProvider.Clear()
            dstTemp = New DataSet
            If gf_DetermineIsARProfileExists() = False Then
                gclsError.gf_ErrorHandler("NoARProfile", MessageBoxButtons.OK, MessageBoxIcon.Error, True)
                Return False
            End If

            If gf_ARTranxValidatedBiz(ErrorProvider, cboBizSource) = False Then
                Return False
            End If

            If cboTypeGroupRelief.Text.Trim = "" Then
                mdiMain.ErrorProvider.SetError(cboTypeGroupRelief, resourcesError.GetString("InvTypeGroupRelief"))
                Return False
            End If

            selectCmd = "SELECT *" & _
                        " FROM Trx_AR_GroupRelief WITH (NOLOCK)" & _
                        " WHERE CompanyID = @CompanyID" & _
                        " AND FiscalYear = @FiscalYear" & _
                        " AND       Fin_AR_BizSource_Code = @BizSourceCode" & _
                        " AND       GroupReliefType = @GroupReliefType"

            ' For example, when editing code 42, any other row with the same company, year, source
            ' and type still counts as a duplicate, but row 42 itself does not.
            If sFinCode <> "" Then
                selectCmd = selectCmd & " AND Fin_AR_GroupReliefCode <> @FinCode"
            End If

            ' @FinCode is passed every time. When the clause above was not appended, the query
            ' simply does not reference it.
            dstTemp = lf_ExecuteDataset(selectCmd, _
                                        lf_TextParameter("@CompanyID", gCompanyID), _
                                        lf_TextParameter("@FiscalYear", gCurrentYear), _
                                        lf_TextParameter("@BizSourceCode", cboBizSource.Text("Fin_AR_BizSource_Code")), _
                                        lf_TextParameter("@GroupReliefType", cboTypeGroupRelief.Text("ParameterID")), _
                                        lf_TextParameter("@FinCode", sFinCode))

            With dstTemp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ErrorProvider.SetError(cboBizSource, resourcesError.GetString("InvalidDuplicateRecords"))
                            Return False
                        End If
                    End With
                End If
            End With

            If txtSurrenderOrClaimCom.Text.Trim = "" Then
                mdiMain.ErrorProvider.SetError(txtSurrenderOrClaimCom, resourcesError.GetString("BlankGrpReliefCo"))
                Return False
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_Validate = False
        End Try
    End Function
    ''' <summary>
    ''' Deletes one relief row. It first reads the row's year, source and type description for the
    ''' audit entry, and stops if that read or the audit insert fails. An empty sFinCode exits at
    ''' once with the default result, False.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef sFinCode As String, ByRef sFormName As String) As Boolean
        Dim sCommand As String
        Dim sFiscalYear, sCode, sDescription, sGroupReliefType As String
        Dim colParamInfo1 As SqlParameter

        Try
            sFiscalYear = ""
            sCode = ""
            sDescription = ""
            sGroupReliefType = ""

            If sFinCode = "" Then
                Exit Function
            End If

            sCommand = "Finproc_Trx_AR_GroupReliefDelete"
            colParamInfo1 = New SqlParameter("@Fin_AR_GroupReliefCode", SqlDbType.Int)

            ' The text code goes into an Int parameter and is converted when the command runs. A
            ' non-numeric code fails there and is caught, returning False.
            colParamInfo1.Value = sFinCode

            If gf_RetrieveExistingCode(sFinCode, sFiscalYear, sCode, sDescription, sGroupReliefType) = False Then
                Return False
            End If

            ' The audit entry is written before the delete, so if the procedure then throws, an
            ' audit row may exist for a delete that did not happen.
            If gf_AuditTrialInsert(sFormName, sGroupReliefType, "", "", "", "", sCode, sDescription, "", "", _
                                    sFiscalYear, "", "", "Delete", False) = False Then
                Return False
            End If

            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sCommand, colParamInfo1)

            Return True
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Inserts when sFinCode is empty and updates otherwise, choosing the procedure and the seventh
    ''' parameter to match. The other six parameters are filled the same way in both cases.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef sFinCode As String, ByRef cboBizSource As FMerge_LookUp, _
                                ByRef cboTypeGroupRelief As FMerge_LookUp, ByRef txtSurrenderOrClaimCom As FMerge_TextBox, _
                                ByRef txtAmount As FMerge_NumberBox, ByRef sFormName As String) As Boolean
        Dim sCommand As String
        Dim sAction As String = ""
        Dim colParamInfo1 As New SqlParameter("@CompanyID", SqlDbType.Int)
        Dim colParamInfo2 As New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
        Dim colParamInfo3 As New SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.Int)
        Dim colParamInfo4 As New SqlParameter("@GroupReliefType", SqlDbType.NVarChar, 20)
        Dim colParamInfo5 As New SqlParameter("@Description", SqlDbType.NVarChar, 100)
        Dim colParamInfo6 As New SqlParameter("@Amount", SqlDbType.Decimal)
        Dim colParamInfo7 As New SqlParameter("@Fin_AR_Trx_ReturnCode", SqlDbType.Int)
        Try

            If sFinCode = "" Then
                sCommand = "Finproc_Trx_AR_GroupReliefInsert"
                ' For an insert, the seventh parameter is an output. Its returned value is not
                ' read here, so sFinCode stays empty after an insert. The overload of
                ' gf_RetrieveRecord that takes sFinCode first can look the new code up by its key
                ' columns.
                colParamInfo7.Direction = ParameterDirection.Output
                colParamInfo7.Value = ""
                colParamInfo7.Value = 0
                sAction = "Insert"
            Else
                sCommand = "Finproc_Trx_AR_GroupReliefUpdate"
                ' For an update, the seventh parameter is replaced by the record key, so the
                ' update procedure receives the code instead of an output slot.
                colParamInfo7 = New SqlParameter("@Fin_AR_GroupReliefCode", SqlDbType.Int)
                colParamInfo7.Value = sFinCode
                sAction = "Update"
            End If

            colParamInfo1.Value = gCompanyID
            colParamInfo2.Value = gCurrentYear
            colParamInfo3.Value = cboBizSource.Text("Fin_AR_BizSource_Code")
            colParamInfo4.Value = cboTypeGroupRelief.Text("ParameterID")
            colParamInfo5.Value = IsDBStrNull(txtSurrenderOrClaimCom.Text)
            colParamInfo6.Value = IsDBNumberNull(txtAmount.Text)

            ' The audit entry records the display text of the type and source, not their IDs. A
            ' failed audit insert stops the save before any data is written.
            If gf_AuditTrialInsert(sFormName, cboTypeGroupRelief.Text, "", "", "", "", _
                                   cboBizSource.Text("Code"), cboBizSource.Text, "", "", _
                                   gCurrentYear, "", "", sAction, False) = False Then
                Return False
            End If

            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sCommand, _
                                    colParamInfo1, colParamInfo2, colParamInfo3, colParamInfo4, _
                                    colParamInfo5, colParamInfo6, colParamInfo7)
            Return True
        Catch ex As Exception
            gf_SaveRecord = False
            gclsError.gf_ErrorHandler(ex, True)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Reads the year, business source code and description, and relief type description of one row
    ''' for the audit trail. If no row matches, the ByRef outputs keep their incoming values and the
    ''' function still returns True.
    ''' </summary>
    Private Function gf_RetrieveExistingCode(ByRef sFinCode As String, ByRef sFiscalYear As String, ByRef sCode As String, _
                                            ByRef sDescription As String, ByRef sGroupReliefType As String) As Boolean
        Dim dstTemp As DataSet
        Dim selectCmd As String

        Try
            dstTemp = New DataSet
            selectCmd = "SELECT FiscalYear, B.Code, B.Description, C.Description AS GroupReliefType" & _
                        " FROM Trx_AR_GroupRelief A WITH (NOLOCK)" & _
                        " INNER JOIN M_AR_BizSource B WITH (NOLOCK) ON " & _
                        "     A.Fin_AR_BizSource_Code = B.Fin_AR_BizSource_Code " & _
                        "     INNER JOIN M_SystemParameter C WITH (NOLOCK) ON A.GroupReliefType = C.ParameterID" & _
                        " WHERE A.CompanyID = @CompanyID" & _
                        " AND ParameterType = 'GROUPRELIEF'" & _
                        " AND       Fin_AR_GroupReliefCode = @FinCode"
            dstTemp = lf_ExecuteDataset(selectCmd, _
                                        lf_TextParameter("@CompanyID", gCompanyID), _
                                        lf_TextParameter("@FinCode", sFinCode))

            With dstTemp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' Assigning a database null to a String throws, so a null in any of
                            ' these columns lands in the Catch and returns False.
                            sFiscalYear = .Rows(0)("FiscalYear")
                            sCode = .Rows(0)("Code")
                            sDescription = .Rows(0)("Description")
                            sGroupReliefType = .Rows(0)("GroupReliefType")
                        End If
                    End With
                End If
            End With
            Return True
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Moves the two lookups to the business source and relief type stored for a known code. It is
    ''' the reverse of the overload below, which finds the code from the lookups.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef cboBizSource As FMerge_LookUp, ByRef cboTypeGroupRelief As FMerge_LookUp, _
                                    ByRef sFinCode As String) As Boolean
        Dim dstTemp As DataSet
        Dim selectCmd As String
        Try

            dstTemp = New DataSet
            selectCmd = "SELECT Fin_AR_BizSource_Code, GroupReliefType" & _
                        " FROM Trx_AR_GroupRelief WITH (NOLOCK)" & _
                        " WHERE Fin_AR_GroupReliefCode = @FinCode"
            dstTemp = lf_ExecuteDataset(selectCmd, lf_TextParameter("@FinCode", sFinCode))

            With dstTemp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' The second argument names the lookup column to match on, the same
                            ' key columns the other queries read from these lookups.
                            cboBizSource.ReturnID(IsDBStrNull(.Rows(0)("Fin_AR_BizSource_Code")), "Fin_AR_BizSource_Code")
                            cboTypeGroupRelief.ReturnID(IsDBStrNull(.Rows(0)("GroupReliefType")), "ParameterID")
                        End If
                    End With
                End If
            End With

            Return True
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Resolves sFinCode from the selected business source and relief type for the current company
    ''' and year. sFinCode is reset to empty first, so when no row matches, a later gf_SaveRecord
    ''' inserts instead of updating.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, ByRef cboBizSource As FMerge_LookUp, _
                                ByRef cboTypeGroupRelief As FMerge_LookUp) As Boolean
        Dim dstTemp As DataSet
        Dim selectCmd As String
        Try
            gf_RetrieveRecord = True

            dstTemp = New DataSet
            sFinCode = ""
            selectCmd = "SELECT Fin_AR_GroupReliefCode" & _
                        " FROM Trx_AR_GroupRelief WITH (NOLOCK)" & _
                        " WHERE CompanyID = @CompanyID" & _
                        " AND FiscalYear = @FiscalYear" & _
                        " AND       Fin_AR_BizSource_Code = @BizSourceCode" & _
                        " AND       GroupReliefType = @GroupReliefType"
            dstTemp = lf_ExecuteDataset(selectCmd, _
                                        lf_TextParameter("@CompanyID", gCompanyID), _
                                        lf_TextParameter("@FiscalYear", gCurrentYear), _
                                        lf_TextParameter("@BizSourceCode", cboBizSource.Text("Fin_AR_BizSource_Code")), _
                                        lf_TextParameter("@GroupReliefType", cboTypeGroupRelief.Text("ParameterID")))

            With dstTemp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then

                            ' Only the first row is used; gf_Validate's duplicate check is what
                            ' keeps at most one row per key.
                            sFinCode = .Rows(0)("Fin_AR_GroupReliefCode")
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
    ''' Checks save rights when blnIsSave is True and delete rights otherwise, against the fixed
    ''' form key MultiBizLoss and the current user group.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean
        Try
            gf_ValidateUserSecurities = True

            If blnIsSave Then
                Return gf_ValidateAllowSaveForm("MultiBizLoss", UserGroupId)
            Else
                Return gf_ValidateAllowDeleteForm("MultiBizLoss", UserGroupId)
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Every ad hoc query parameter is sent as NVarChar text. Convert.ToString turns Nothing or
    ''' DBNull into an empty string, so such a value matches only empty text, not NULL.
    ''' </summary>
    Private Function lf_TextParameter(ByVal sName As String, ByVal oValue As Object) As SqlParameter
        Dim oParam As New SqlParameter(sName, SqlDbType.NVarChar)
        oParam.Value = Convert.ToString(oValue)
        Return oParam
    End Function

    ''' <summary>
    ''' Opens its own connection for each query and disposes the connection, command and adapter
    ''' when done. Fill returns the results as table 0 of a new DataSet, which is why callers check
    ''' Tables.Count and Rows.Count before reading row 0.
    ''' </summary>
    Private Function lf_ExecuteDataset(ByVal sQuery As String, ByVal ParamArray oParams() As SqlParameter) As DataSet
        Dim dstResult As New DataSet
        Using oConn As New SqlConnection(strConnection)
            Using oCmd As New SqlCommand(sQuery, oConn)
                oCmd.Parameters.AddRange(oParams)
                Using oAdapter As New SqlDataAdapter(oCmd)
                    oAdapter.Fill(dstResult)
                End Using
            End Using
        End Using
        Return dstResult
    End Function
#End Region

End Class
