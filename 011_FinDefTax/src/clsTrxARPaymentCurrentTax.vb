' Stores and edits payment current tax records, one per company, fiscal year, fiscal month and
' business source, for the form that drives this class. Form setup loads the year's summary grid
' and prepares the period and business source lookups. Validation runs before saving, and a blank
' record code makes gf_SaveRecord insert while a filled one makes it update. Save and delete both
' write an audit trail entry first and stop if that fails. Every query and procedure call reads
' the shared globals gCompanyID and gCurrentYear, and validation also reads gTransactionYearType.
Imports System.Text
Imports System.Data.SqlClient

Public Class clsTrxARPaymentCurrentTax
    Inherits clsData

    ''' <summary>
    ''' The parameterless overrides do no work: Nothing becomes False for the Boolean ones and
    ''' Nothing for the DataSet one, so the working logic is in the overloads below.
    ''' </summary>
    Public Overrides Function gf_DeleteRecord() As Boolean
        gf_DeleteRecord = Nothing
    End Function

    Public Overrides Function gf_IntializeForm() As Boolean
        gf_IntializeForm = Nothing
    End Function

    Public Overrides Function gf_RetrieveRecord() As DataSet
        gf_RetrieveRecord = Nothing
    End Function

    Public Overrides Function gf_SaveRecord() As Boolean
        gf_SaveRecord = Nothing
    End Function

    Public Overrides Function gf_Validate() As Boolean
        gf_Validate = Nothing
    End Function

    Public Overloads Function gf_IntializeForm(ByRef dgvSummary As DrateTix.FMerge_DataGridView_Ext, _
                                  ByRef txtYear As DrateTix.FMerge_TextBox, _
                                  ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                  ByRef lblPeriod As Label, _
                                  ByRef cboBizSource As DrateTix.FMerge_LookUp) As Boolean
        Dim sSQL As String
        Dim ds As DataSet
        Try
            ' Lists every record for the current company and year except period 99, sorted by
            ' month as an integer so "10" comes after "2" rather than after "1". Single quotes are
            ' doubled before being put into the SQL text.
            sSQL = "SELECT Fin_AR_PaymentCurrentTax_Code, B.Code, B.Description, FiscalMonth " + _
                    "FROM Trx_AR_PaymentCurrentTax A WITH (NOLOCK) " + _
                    "INNER JOIN M_AR_BizSource B WITH (NOLOCK) ON      A.Fin_AR_BizSource_Code = B.Fin_AR_BizSource_Code " + _
                    "WHERE A.CompanyID = '" & Replace(gCompanyID, "'", "''") & "' AND CAST(FiscalMonth as int)<> '99' AND" + _
                    "       FiscalYear = '" & Replace(gCurrentYear, "'", "''") & "' " + _
                    "ORDER BY CAST(A.FiscalMonth as int)"
            ds = clsConnection.gf_ExecuteDataset(sSQL)

            With dgvSummary.dgvData
                ' The column names used below must match the SELECT aliases; renaming one in the
                ' query makes these lines throw, and the form setup then reports failure.
                .DataSource = ds.Tables(0)
                .Refresh()

                ' The key column stays in the bound table but is hidden from the user.
                .Columns("Fin_AR_PaymentCurrentTax_Code").Visible = False

                .Columns("Code").HeaderText = "Business Source Code"
                .Columns("Code").Width = 120
                .Columns("Description").HeaderText = "Business Source Description"
                .Columns("Description").Width = 220
                .Columns("FiscalMonth").HeaderText = "Period"
                .Columns("FiscalMonth").Width = 85
            End With

            'Fastform Period
            Call clsARExtended.gs_ARTranxInitializePeriod(txtYear, cboPeriod, lblPeriod)
            Call clsARExtended.gs_ARTranxInitializeBiz(cboBizSource, True, False)
            ' True is reached only if every step above succeeds; on an exception the handler shows
            ' the error and the function returns its default, False.
            gf_IntializeForm = True
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    Public Overloads Function gf_Validate(ByRef ErrorProvider As System.Windows.Forms.ErrorProvider, _
                                ByRef sFinCode As String, _
                                ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                ByRef cboBizSource As DrateTix.FMerge_LookUp) As Boolean
        Dim sSQL As String
        Dim ds As DataSet
        Try
            ' Starts as passed; each check that fails sets False and exits at once, so only the
            ' first problem is marked. Clearing the provider removes marks left by an earlier run.
            gf_Validate = True
            Call ErrorProvider.Clear()

            ds = New DataSet

            ' Without an AR profile none of the other checks are run.
            If Not clsExtended.gf_DetermineIsARProfileExists Then
                gclsError.gf_ErrorHandler("NoARProfile", MessageBoxButtons.OK, MessageBoxIcon.Hand, True)
                gf_Validate = False
                Exit Function
            End If

            ' A period is required only when the transaction year type is not "YEAR".
            If gTransactionYearType <> "YEAR" Then
                If cboPeriod.Text.Trim() = "" Then
                    ErrorProvider.SetError(cboPeriod, clsError.resourcesError.GetString("InvARPeriod"))
                    gf_Validate = False
                    Exit Function
                End If
            End If

            If Not clsARExtended.gf_ARTranxValidatedBiz(ErrorProvider, cboBizSource) Then
                gf_Validate = False
                Exit Function
            End If

            ' Duplicate check: any other row with the same company, year, month and business
            ' source makes validation fail.
            sSQL = "SELECT * FROM Trx_AR_PaymentCurrentTax WITH (NOLOCK) WHERE CompanyID = '" & Replace(gCompanyID, "'", "''") & "' AND FiscalYear = '" & Replace(gCurrentYear, "'", "''") & "' AND" + _
                   "       FiscalMonth = '" & Replace(cboPeriod.Text("FiscalMonth"), "'", "''") & "' AND" + _
                   "       Fin_AR_BizSource_Code = '" & Replace(cboBizSource.Text("Fin_AR_BizSource_Code"), "'", "''") & "'"
            ' When editing, the record's own code is excluded so it does not match itself. For
            ' example, re-saving record 15 with its current month and source finds no row and
            ' passes, while a new record (blank code) with that month and source matches 15 and
            ' fails.
            If sFinCode <> "" Then sSQL = sSQL & " AND Fin_AR_PaymentCurrentTax_Code <> '" & Replace(sFinCode, "'", "''") & "'"
            ds = clsConnection.gf_ExecuteDataset(sSQL)

            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' The period is marked only when it is required; the business source
                            ' is always marked.
                            If gTransactionYearType <> "YEAR" Then ErrorProvider.SetError(cboPeriod, clsError.resourcesError.GetString("InvalidDuplicateRecords"))
                            ErrorProvider.SetError(cboBizSource, clsError.resourcesError.GetString("InvalidDuplicateRecords"))
                            gf_Validate = False
                            Exit Function
                        End If
                    End With
                End If
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            ' Any exception during validation counts as a failure, so the save is not allowed to
            ' go ahead.
            gf_Validate = False
        End Try
    End Function

    Public Overloads Function gf_DeleteRecord(ByRef sFinCode As String, ByRef sFormName As String) As Boolean
        Dim prmPrimary As SqlParameter
        Dim sSPName As String
        Dim sFiscalYear As String
        Dim sFiscalMonth As String
        Dim sCode As String
        Dim sDescription As String
        Try
            sFiscalYear = ""
            sFiscalMonth = ""
            sCode = ""
            sDescription = ""

            ' A blank code returns the default False without touching the database.
            If sFinCode = "" Then Exit Function

            sSPName = "Finproc_Trx_AR_PaymentCurrentTaxDelete"
            prmPrimary = New SqlParameter("@Fin_AR_PaymentCurrentTax_Code", SqlDbType.Int)
            ' The code string goes into an Int parameter and is converted when the command runs,
            ' so a non-numeric code throws at that point and lands in the handler.
            prmPrimary.Value = sFinCode

            ' The year, month and business source code and description are read before deleting,
            ' because the audit entry needs them and the row is gone afterwards. If no row
            ' matches, the helper still returns True and the audit gets blank values.
            If Not gf_RetrieveExistingCode(sFinCode, sFiscalYear, sFiscalMonth, sCode, sDescription) Then
                gf_DeleteRecord = False
                Exit Function
            End If

            ' The audit entry is written before the delete; if it fails, nothing is deleted.
            If Not clsExtended.gf_AuditTrialInsert(sFormName, "", "", "", "", "", sCode, sDescription, "", "", sFiscalYear, sFiscalMonth, "", "Delete", False) Then
                gf_DeleteRecord = False
                Exit Function
            End If

            Call clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSPName, New SqlParameter() {prmPrimary})
            ' The procedure's return value is not checked; True means only that it did not throw.
            gf_DeleteRecord = True
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_DeleteRecord = False
        End Try
    End Function

    Public Overloads Function gf_SaveRecord(ByRef sFinCode As String, _
                                  ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                  ByRef cboBizSource As DrateTix.FMerge_LookUp, _
                                  ByRef txtRemark As DrateTix.FMerge_TextBox, _
                                  ByRef txtAmount As DrateTix.FMerge_NumberBox, _
                                  ByRef sFormName As String) As Boolean

        Dim sSPName As String
        Dim sMode As String
        Dim prmCompanyID As SqlParameter
        Dim prmFiscalYear As SqlParameter
        Dim prmFiscalMonth As SqlParameter
        Dim prmLookUp As SqlParameter
        Dim prmReturn As SqlParameter
        Dim prmAmount As SqlParameter
        Dim prmRemark As SqlParameter

        Try
            sMode = ""
            ' The company ID goes in as Int here, though the SQL text elsewhere quotes it as a
            ' string.
            prmCompanyID = New SqlParameter("@CompanyID", SqlDbType.Int)
            prmFiscalYear = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            prmFiscalMonth = New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            prmLookUp = New SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.Int)
            prmRemark = New SqlParameter("@Remark", SqlDbType.NVarChar, 500)
            prmAmount = New SqlParameter("@Amount", SqlDbType.Decimal)
            prmReturn = New SqlParameter("@Fin_AR_Trx_ReturnCode", SqlDbType.Int)

            ' A blank code selects insert; any other value selects update for that record.
            If sFinCode = "" Then
                sSPName = "Finproc_Trx_AR_PaymentCurrentTaxInsert"
                ' Only the final assignment of 0 takes effect. The output value is not read back
                ' after the call, so sFinCode stays blank after an insert.
                prmReturn.Direction = ParameterDirection.Output : prmReturn.Value = "" : prmReturn.Value = 0
                sMode = "Insert"
            Else
                sSPName = "Finproc_Trx_AR_PaymentCurrentTaxUpdate"
                ' In update mode the last slot of the parameter array carries the record key as an
                ' input instead of the output return code.
                prmReturn = New SqlParameter("@Fin_AR_PaymentCurrentTax_Code", SqlDbType.Int)
                prmReturn.Value = sFinCode
                sMode = "Update"
            End If

            'Assign parameter values
            prmCompanyID.Value = gCompanyID
            prmFiscalYear.Value = gCurrentYear
            prmFiscalMonth.Value = cboPeriod.Text("FiscalMonth")
            prmLookUp.Value = cboBizSource.Text("Fin_AR_BizSource_Code")
            prmRemark.Value = clsExtended.IsDBStrNull(txtRemark.Text)
            prmAmount.Value = clsExtended.IsDBNumberNull(txtAmount.Text)

            ' The audit entry carries the business source code and display text, the year, the
            ' month and the Insert or Update mode. It is written before the procedure runs, and a
            ' failure here returns False with nothing saved.
            If Not clsExtended.gf_AuditTrialInsert(sFormName, _
                                               "", "", "", "", _
                                               "", cboBizSource.Text("Code"), cboBizSource.Text, _
                                               "", "", gCurrentYear, prmFiscalMonth.Value, _
                                               "", sMode, False) Then gf_SaveRecord = False : Exit Function

            Call clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSPName, New SqlParameter() {prmCompanyID, prmFiscalYear, prmFiscalMonth, prmLookUp, prmRemark, prmAmount, prmReturn})
            ' True is set whenever the procedure call does not throw.
            gf_SaveRecord = True
        Catch ex As Exception
            gf_SaveRecord = False
            gclsError.gf_ErrorHandler(ex, True)
            gf_SaveRecord = False
        End Try
    End Function

    ''' <summary>
    ''' Fills the outputs from the first matching row. On no match or any error, the outputs keep
    ''' the values passed in; on an error it is shown and False is returned.
    ''' </summary>
    Private Function gf_RetrieveExistingCode(ByRef sFinCode As String, _
                                            ByRef sFiscalYear As String, _
                                            ByRef sFiscalMonth As String, _
                                            ByRef sCode As String, _
                                            ByRef sDescription As String) As Boolean
        Dim sSQL As String
        Dim ds As DataSet
        Try
            gf_RetrieveExistingCode = True
            ds = New DataSet
            ' The join adds the business source code and description that the audit needs, and the
            ' CompanyID filter keeps a code from another company from matching.
            sSQL = "SELECT FiscalYear, FiscalMonth, Code, Description FROM Trx_AR_PaymentCurrentTax A WITH (NOLOCK) INNER JOIN M_AR_BizSource B WITH (NOLOCK) ON " + _
                   "     A.Fin_AR_BizSource_Code = B.Fin_AR_BizSource_Code WHERE A.CompanyID = '" & Replace(gCompanyID, "'", "''") & "' AND Fin_AR_PaymentCurrentTax_Code = '" & Replace(sFinCode, "'", "''") & "'"
            ds = clsConnection.gf_ExecuteDataset(sSQL)

            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' Assigning a DBNull column to a String throws, which sends control to
                            ' the handler and returns False.
                            sFiscalYear = .Rows(0).Item("FiscalYear")
                            sFiscalMonth = .Rows(0).Item("FiscalMonth")
                            sCode = .Rows(0).Item("Code")
                            sDescription = .Rows(0).Item("Description")
                        End If
                    End With
                End If
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_RetrieveExistingCode = False
        End Try
    End Function

    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, _
                                      ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                      ByRef cboBizSource As DrateTix.FMerge_LookUp, _
                                      ByRef txtRemarks As DrateTix.FMerge_TextBox, _
                                     ByRef txtAmount As DrateTix.FMerge_NumberBox, _
                                      ByRef blnIsDoubleClick As Boolean) As Boolean
        Dim sSQL As String
        Dim ds As DataSet
        Try
            ds = New DataSet
            ' Looks the record up by key alone, with no company or year filter.
            sSQL = "SELECT FiscalMonth, Fin_AR_BizSource_Code, Remark, Amount FROM Trx_AR_PaymentCurrentTax WITH (NOLOCK) WHERE Fin_AR_PaymentCurrentTax_Code = '" & Replace(sFinCode, "'", "''") & "'"
            ds = clsConnection.gf_ExecuteDataset(sSQL)

            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' The lookups are moved to the record's month and business source only
                            ' on a double-click; otherwise they keep their current selection and
                            ' only remark and amount are refreshed.
                            If blnIsDoubleClick Then
                                'Return id
                                Call cboPeriod.ReturnID(clsExtended.IsDBStrNull(.Rows(0).Item("FiscalMonth")), "FiscalMonth")
                                Call cboBizSource.ReturnID(clsExtended.IsDBStrNull(.Rows(0).Item("Fin_AR_BizSource_Code")), "Fin_AR_BizSource_Code")
                            End If

                            txtRemarks.Text = clsExtended.IsDBStrNull(.Rows(0).Item("Remark"))
                            txtAmount.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(.Rows(0).Item("Amount")), False)
                        End If
                    End With
                End If
            End With

            ' True is also returned when no row matches; the controls then keep their earlier
            ' values.
            gf_RetrieveRecord = True
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_RetrieveRecord = False
        End Try
    End Function

    ''' <summary>
    ''' Finds the existing record for a month and business source in the current company and year.
    ''' sFinCode is cleared first, so if nothing matches it stays blank, which gf_SaveRecord treats
    ''' as an insert. For example, month "3" with a source that already has record 42 sets sFinCode
    ''' to "42", and a save updates it; with no row it stays blank and a new record is inserted.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, ByRef sFiscalMonth As String, ByRef cboBizSource As DrateTix.FMerge_LookUp) As Boolean
        Dim sSQL As String
        Dim ds As DataSet
        Try
            gf_RetrieveRecord = True
            ds = New DataSet
            sFinCode = ""

            sSQL = "SELECT Fin_AR_PaymentCurrentTax_Code FROM Trx_AR_PaymentCurrentTax WITH (NOLOCK) WHERE CompanyID = '" & Replace(gCompanyID, "'", "''") & "' AND FiscalYear = '" & Replace(gCurrentYear, "'", "''") & "' AND" + _
                   "       FiscalMonth = '" & Replace(sFiscalMonth, "'", "''") & "' AND " + _
                   "Fin_AR_BizSource_Code = '" & Replace(cboBizSource.Text("Fin_AR_BizSource_Code"), "'", "''") & "'"
            ds = clsConnection.gf_ExecuteDataset(sSQL)

            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' When several rows match, only the first one's code is used.
                            sFinCode = .Rows(0).Item("Fin_AR_PaymentCurrentTax_Code")
                        End If
                    End With
                End If
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_RetrieveRecord = False
        End Try
    End Function

    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean
        Try
            ' The Return statements below replace this value with the permission check's result,
            ' so True only stands if neither branch returns.
            gf_ValidateUserSecurities = True

            If blnIsSave Then
                ' Saving and deleting are checked separately against the form key
                ' "MultiCurTaxDETTax" and the user's group.
                Return gf_ValidateAllowSaveForm("MultiCurTaxDETTax", UserGroupId)
            Else
                Return gf_ValidateAllowDeleteForm("MultiCurTaxDETTax", UserGroupId)
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            ' An exception during the permission check denies the action.
            gf_ValidateUserSecurities = False
        End Try
    End Function
End Class
