' Maintains records of under- or over-provision of current tax per business source and fiscal
' period for the current company and year, linking form controls to the
' Trx_AR_UnderOverProvCurrentTax table. The form-facing overloads take the controls by reference,
' so each method reads from and writes to the screen directly. Company and year come from the
' globals gCompanyID and gCurrentYear, and the selected record is tracked by the caller as a code
' string. An empty code means a new record. Save and delete write an audit trail entry before
' running the stored procedure, so a failed audit insert stops the change.
Imports System.Data.SqlClient

Public Class clsTrxARUnderOverProvCurrentTax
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
    ''' Loads every record of the current company and year into the summary grid, ordered by numeric
    ''' fiscal month, and skips rows whose month casts to 99. It then prepares the period and
    ''' business source inputs. Errors are reported through the shared handler, and the function
    ''' still returns its default False.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef dgvSummary As DrateTix.FMerge_DataGridView_Ext, ByRef txtYear As DrateTix.FMerge_TextBox, ByRef cboPeriod As DrateTix.FMerge_LookUp, ByRef lblPeriod As System.Windows.Forms.Label, ByRef cboBizSource As DrateTix.FMerge_LookUp) As Boolean
        Dim dsGrid As DataSet
        Dim strSQL As String
        Try
            strSQL = "SELECT Fin_AR_UnderOverProvCurrentTax_Code, B.Code, B.Description, FiscalMonth " & _
                     "FROM Trx_AR_UnderOverProvCurrentTax A WITH (NOLOCK) " & _
                     "INNER JOIN M_AR_BizSource B WITH (NOLOCK) ON      A.Fin_AR_BizSource_Code = B.Fin_AR_BizSource_Code " & _
                     "WHERE A.CompanyID = '" & Replace(gCompanyID, "'", "''") & "' AND CAST(FiscalMonth as int)<> '99' AND       " & _
                     "FiscalYear = '" & Replace(gCurrentYear, "'", "''") & "' ORDER BY CAST(A.FiscalMonth as int)"
            dsGrid = clsConnection.gf_ExecuteDataset(strSQL)

            With dgvSummary.dgvData
                .DataSource = dsGrid.Tables(0)
                .Refresh()
                ' The hidden key column stays bound so the form can read a row's record code from
                ' the grid.
                .Columns("Fin_AR_UnderOverProvCurrentTax_Code").Visible = False

                .Columns("Code").HeaderText = "Business Source Code"
                .Columns("Code").Width = 120
                .Columns("Description").HeaderText = "Business Source Description"
                .Columns("Description").Width = 220
                .Columns("FiscalMonth").HeaderText = "Period"
                .Columns("FiscalMonth").Width = 85
            End With

            Call clsARExtended.gs_ARTranxInitializePeriod(txtYear, cboPeriod, lblPeriod)
            Call clsARExtended.gs_ARTranxInitializeBiz(cboBizSource, True, False)
        Catch objEx As Exception
            gclsError.gf_ErrorHandler(objEx, True)
        End Try
    End Function

    ''' <summary>
    ''' Returns True only if all checks pass: an AR profile exists, a period is picked when the year
    ''' type is not "YEAR", the business source is valid, and no other record shares the same
    ''' company, year, month and business source. A lookup or database error also yields False.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef ErrorProvider As System.Windows.Forms.ErrorProvider, ByRef sFinCode As String, ByRef cboPeriod As DrateTix.FMerge_LookUp, ByRef cboBizSource As DrateTix.FMerge_LookUp) As Boolean
        Dim dsRecord As DataSet
        Dim strSQL As String
        Try
            ' Set first so that each failing check below can return False early, and falling
            ' through to the end keeps True.
            gf_Validate = True
            ErrorProvider.Clear()
            dsRecord = New DataSet

            If Not clsExtended.gf_DetermineIsARProfileExists() Then
                gclsError.gf_ErrorHandler("NoARProfile", MessageBoxButtons.OK, MessageBoxIcon.Error, True)
                Return False
            End If

            ' When the transaction year type is "YEAR", no period is required and duplicates are
            ' flagged on the business source only.
            If gTransactionYearType <> "YEAR" Then
                'validate 'Period'
                If cboPeriod.Text.Trim = "" Then
                    ErrorProvider.SetError(cboPeriod, clsError.resourcesError.GetString("InvARPeriod"))
                    Return False
                End If
            End If

            'validate 'business source'
            If Not clsARExtended.gf_ARTranxValidatedBiz(ErrorProvider, cboBizSource) Then
                Return False
            End If

            ' A lookup's Text indexed by a column name reads that field of the selected entry,
            ' such as the stored month rather than the displayed text.
            strSQL = "SELECT * FROM Trx_AR_UnderOverProvCurrentTax WITH (NOLOCK) WHERE CompanyID = '" & Replace(gCompanyID, "'", "''") & _
                     "' AND FiscalYear = '" & Replace(gCurrentYear, "'", "''") & _
                     "' AND       FiscalMonth = '" & Replace(cboPeriod.Text("FiscalMonth"), "'", "''") & _
                     "' AND       Fin_AR_BizSource_Code = '" & Replace(cboBizSource.Text("Fin_AR_BizSource_Code"), "'", "''") & "'"
            ' When editing, the record itself is excluded, so saving an unchanged record is not
            ' reported as its own duplicate. For example, code "15" adds "<> '15'".
            If sFinCode <> "" Then
                strSQL = strSQL & " AND Fin_AR_UnderOverProvCurrentTax_Code <> '" & Replace(sFinCode, "'", "''") & "'"
            End If
            dsRecord = clsConnection.gf_ExecuteDataset(strSQL)
            With dsRecord
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            If gTransactionYearType <> "YEAR" Then ErrorProvider.SetError(cboPeriod, clsError.resourcesError.GetString("InvalidDuplicateRecords"))
                            ErrorProvider.SetError(cboBizSource, clsError.resourcesError.GetString("InvalidDuplicateRecords"))
                            Return False
                        End If
                    End With
                End If
            End With

        Catch objEx As Exception
            gclsError.gf_ErrorHandler(objEx, False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Deletes one record by code after writing a "Delete" audit entry that holds its old year,
    ''' month and business source code and description. An empty code exits at once with False and
    ''' does nothing.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef sFinCode As String, ByRef sFormName As String) As Boolean
        Dim sProcName As String = ""
        Dim prmFinCode As New SqlParameter
        Dim strOldIssue_Date As String = ""
        Dim strOldIssue_User As String = ""

        Dim strOldFiscalYear As String = ""
        Dim strOldFiscalMonth As String = ""
        Dim strOldCode As String = ""
        Dim strOldDescription As String = ""

        Try
            If sFinCode = "" Then Exit Function

            sProcName = "Finproc_Trx_AR_UnderOverProvCurrentTaxDelete"

            prmFinCode = New SqlParameter("@Fin_AR_UnderOverProvCurrentTax_Code", SqlDbType.Int)
            ' The string code is assigned to an Int parameter, so a non-numeric code fails when
            ' the procedure runs and lands in the Catch block.
            prmFinCode.Value = sFinCode

            ' The old values must be read before the delete, because afterwards the joined query
            ' finds no row. If no row matches, the audit entry gets empty strings.
            Call gf_RetrieveExistingCode(sFinCode, strOldFiscalYear, strOldFiscalMonth, strOldCode, strOldDescription)
            ' The audit row is written first. If it fails, the delete is never run.
            If Not clsExtended.gf_AuditTrialInsert(sFormName, "", "", "", "", "", strOldCode, strOldDescription, "", "", strOldFiscalYear, strOldFiscalMonth, "", "Delete", False) Then
                Return False
            End If


            Call clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sProcName, prmFinCode)

            gf_DeleteRecord = True
        Catch objEx As Exception
            gclsError.gf_ErrorHandler(objEx, True)
            gf_DeleteRecord = False
        End Try
    End Function

    ''' <summary>
    ''' Inserts a new record when sFinCode is empty, otherwise updates the record with that code.
    ''' The company, year, month, business source, remark and amount are passed to the matching
    ''' stored procedure, and an audit entry is written first with the action "Insert" or "Update".
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef sFinCode As String, ByRef cboPeriod As DrateTix.FMerge_LookUp, ByRef cboBizSource As DrateTix.FMerge_LookUp, ByRef txtRemark As DrateTix.FMerge_TextBox, ByRef txtAmount As DrateTix.FMerge_NumberBox, ByRef sFormName As String) As Boolean
        Dim strAction As String
        Dim strProcName As String
        Dim prmCompanyID As SqlParameter
        Dim prmFiscalYear As SqlParameter
        Dim prmFiscalMonth As SqlParameter
        Dim prmBizSource As SqlParameter
        Dim prmRemark As SqlParameter
        Dim prmAmount As SqlParameter
        Dim prmCode As SqlParameter

        Try
            strAction = ""
            prmCompanyID = New SqlParameter("@CompanyID", SqlDbType.Int)
            prmFiscalYear = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            prmFiscalMonth = New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            prmBizSource = New SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.Int)
            prmRemark = New SqlParameter("@Remark", SqlDbType.NVarChar, 500)
            prmAmount = New SqlParameter("@Amount", SqlDbType.Decimal)
            prmCode = New SqlParameter("@Fin_AR_Trx_ReturnCode", SqlDbType.Int)

            If sFinCode = "" Then
                strProcName = "Finproc_Trx_AR_UnderOverProvCurrentTaxInsert"
                ' For an insert, the last parameter is an output named @Fin_AR_Trx_ReturnCode and
                ' its input value ends up as 0. Its returned value is not read here, so the
                ' caller's sFinCode stays empty after an insert.
                prmCode.Direction = ParameterDirection.Output
                prmCode.Value = ""
                prmCode.Value = 0
                strAction = "Insert"
            Else
                strProcName = "Finproc_Trx_AR_UnderOverProvCurrentTaxUpdate"
                ' For an update, the return-code parameter is replaced by a new one named after
                ' the record key. The same list position then carries the key to the update
                ' procedure.
                prmCode = New SqlParameter("@Fin_AR_UnderOverProvCurrentTax_Code", SqlDbType.Int)
                prmCode.Value = sFinCode
                strAction = "Update"
            End If

            prmCompanyID.Value = gCompanyID
            prmFiscalYear.Value = gCurrentYear
            prmFiscalMonth.Value = cboPeriod.Text("FiscalMonth")
            prmBizSource.Value = cboBizSource.Text("Fin_AR_BizSource_Code")
            ' The remark and amount pass through the IsDBStrNull and IsDBNumberNull helpers before
            ' binding.
            prmRemark.Value = clsExtended.IsDBStrNull(txtRemark.Text)
            prmAmount.Value = clsExtended.IsDBNumberNull(txtAmount.Text)

            ' The audit entry uses the business source's "Code" field and its displayed text as
            ' code and description, and the month already bound to the parameter.
            If Not clsExtended.gf_AuditTrialInsert(sFormName, "", "", "", "", "", cboBizSource.Text("Code"), cboBizSource.Text, "", "", gCurrentYear, prmFiscalMonth.Value, "", strAction, False) Then Return False

            Call clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, strProcName, prmCompanyID, prmFiscalYear, prmFiscalMonth, prmBizSource, prmRemark, prmAmount, prmCode)

            gf_SaveRecord = True
        Catch objEx As Exception
            gf_SaveRecord = False
            gclsError.gf_ErrorHandler(objEx, True)
            gf_SaveRecord = False
        End Try
    End Function

    ''' <summary>
    ''' Fills the four ByRef outputs from the record joined to its business source, limited to the
    ''' current company. If no row matches or any error occurs, the outputs keep their incoming
    ''' values. The empty Catch swallows the error, and the return value is never assigned, so the
    ''' delete path ignores it.
    ''' </summary>
    Private Function gf_RetrieveExistingCode(ByRef sFinCode As String, ByRef sFiscalYear As String, ByRef sFiscalMonth As String, ByRef sCode As String, ByRef sDescription As String) As Boolean
        Dim dsRecord As DataSet
        Dim strSQL As String
        Try
            dsRecord = New DataSet

            strSQL = "SELECT FiscalYear, FiscalMonth, Code, Description FROM Trx_AR_UnderOverProvCurrentTax A WITH (NOLOCK) INNER JOIN M_AR_BizSource B WITH (NOLOCK) ON      A.Fin_AR_BizSource_Code = B.Fin_AR_BizSource_Code WHERE A.CompanyID = '" & Replace(gCompanyID, "'", "''") & "' AND Fin_AR_UnderOverProvCurrentTax_Code = '" & Replace(sFinCode, "'", "''") & "'"
            dsRecord = clsConnection.gf_ExecuteDataset(strSQL)
            With dsRecord
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            sFiscalYear = .Rows(0)("FiscalYear")
                            sFiscalMonth = .Rows(0)("FiscalMonth")
                            sCode = .Rows(0)("Code")
                            sDescription = .Rows(0)("Description")
                        End If
                    End With
                End If
            End With
        Catch
        End Try
    End Function

    ''' <summary>
    ''' Loads a record's remark and amount into the form by code. Only on a double-click does it
    ''' also set the period and business source lookups from the stored month and source key. When
    ''' no row matches, the controls are left untouched and the result is still True.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, ByRef cboPeriod As DrateTix.FMerge_LookUp, ByRef cboBizSource As DrateTix.FMerge_LookUp, ByRef txtRemarks As DrateTix.FMerge_TextBox, ByRef txtAmount As DrateTix.FMerge_NumberBox, ByRef blnIsDoubleClick As Boolean) As Boolean
        Dim dsRecord As DataSet
        Dim strSQL As String

        Try
            dsRecord = New DataSet
            strSQL = "SELECT FiscalMonth, Fin_AR_BizSource_Code, Remark, Amount FROM Trx_AR_UnderOverProvCurrentTax WITH (NOLOCK) WHERE Fin_AR_UnderOverProvCurrentTax_Code = '" & Replace(sFinCode, "'", "''") & "'"
            dsRecord = clsConnection.gf_ExecuteDataset(strSQL)
            With dsRecord
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            If blnIsDoubleClick Then
                                cboPeriod.ReturnID(clsExtended.IsDBStrNull(.Rows(0)("FiscalMonth")), "FiscalMonth")
                                cboBizSource.ReturnID(clsExtended.IsDBStrNull(.Rows(0)("Fin_AR_BizSource_Code")), "Fin_AR_BizSource_Code")
                            End If
                            txtRemarks.Text = clsExtended.IsDBStrNull(.Rows(0)("Remark"))
                            ' The amount is formatted by FormatNumber with False as its second
                            ' argument, so the text box shows the helper's formatting and not the
                            ' raw database value.
                            txtAmount.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(.Rows(0)("Amount")), False)
                        End If
                    End With
                End If
            End With

            gf_RetrieveRecord = True
        Catch objEx As Exception
            gclsError.gf_ErrorHandler(objEx, True)
            gf_RetrieveRecord = False
        End Try
    End Function

    ''' <summary>
    ''' Finds the code of the record for the current company, year, the given month and the selected
    ''' business source. The form can use it to switch to that record.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, ByRef sFiscalMonth As String, ByRef cboBizSource As DrateTix.FMerge_LookUp) As Boolean
        Dim dsRecord As DataSet
        Dim strSQL As String
        Try
            ' Returns True even when nothing matches, so callers must test sFinCode. It is cleared
            ' first, so an empty result means no record was found.
            gf_RetrieveRecord = True

            dsRecord = New DataSet

            sFinCode = ""
            strSQL = "" & _
            "SELECT Fin_AR_UnderOverProvCurrentTax_Code FROM Trx_AR_UnderOverProvCurrentTax WITH (NOLOCK)" & _
            " WHERE CompanyID = '" & Replace(gCompanyID, "'", "''") & "' AND FiscalYear = '" & Replace(gCurrentYear, "'", "''") & "' AND       " & _
            "FiscalMonth = '" & Replace(sFiscalMonth, "'", "''") & "' AND Fin_AR_BizSource_Code = '" & Replace(cboBizSource.Text("Fin_AR_BizSource_Code"), "'", "''") & "'"
            dsRecord = clsConnection.gf_ExecuteDataset(strSQL)
            With dsRecord
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' If several rows match, only the first one returned is used.
                            sFinCode = .Rows(0)("Fin_AR_UnderOverProvCurrentTax_Code")
                        End If
                    End With
                End If
            End With
        Catch objEx As Exception
            gclsError.gf_ErrorHandler(objEx, True)
            gf_RetrieveRecord = False
        End Try
    End Function

    ''' <summary>
    ''' Checks the current user group's save or delete right for the form key "MultiUnderOver",
    ''' depending on blnIsSave. An error is reported without the handler's True flag and denies the
    ''' action by returning False.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean
        Try
            gf_ValidateUserSecurities = True

            If blnIsSave = True Then    ' save code
                gf_ValidateUserSecurities = clsData.gf_ValidateAllowSaveForm("MultiUnderOver", clsData.UserGroupId)
            Else                        ' delete code
                gf_ValidateUserSecurities = clsData.gf_ValidateAllowDeleteForm("MultiUnderOver", clsData.UserGroupId)
            End If
        Catch objEx As Exception
            gclsError.gf_ErrorHandler(objEx, False)
            gf_ValidateUserSecurities = False
        End Try
    End Function
End Class
