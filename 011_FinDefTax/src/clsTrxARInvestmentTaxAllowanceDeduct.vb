' Reads and writes investment tax allowance deduction transactions for the AR module, keyed by
' company, current fiscal year, fiscal month and business source. The form-setup overload fills a
' summary grid and the period and business source lookups, and gs_RetrieveRecordIncludeBalBF runs
' a computation stored procedure whose output amounts, plus the stored remark, are pushed straight
' into the form's boxes. A save calls gf_Validate first, which checks the AR profile, period,
' business source and duplicates; gf_SaveRecord and gf_DeleteRecord then write an audit trail row
' before calling the insert, update or delete procedure. The record code sFinCode links the calls:
' an empty code means a new row, and the gf_RetrieveRecord overload that takes a month resolves
' the code from month and business source. Most queries filter on the shared gCompanyID and
' gCurrentYear, and every value concatenated into SQL text passes through SqlEscape.
Option Explicit On

Imports DrateTix
Imports System.Data.SqlClient
Imports System

''' <summary>
''' Overrides the clsData record methods with empty bodies and adds overloads that take the form's
''' controls by reference, reading from and writing to them directly.
''' </summary>
Public Class clsTrxARInvestmentTaxAllowanceDeduct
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
    ''' Binds the summary grid to every deduction row of the current company and year, then sets up
    ''' the period and business source lookups.
    ''' </summary>
    Public Overloads Function gf_IntializeForm( _
                ByRef dgvSummary As FMerge_DataGridView_Ext, _
                ByRef txtYear As DrateTix.FMerge_TextBox, _
                ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                ByRef lblPeriod As Label, _
                ByRef cboBizSource As DrateTix.FMerge_LookUp) As Boolean

        Dim dsTemp As DataSet
        Dim sSQL As String

        Try
            ' Rows whose month casts to 99 are left out of the grid. Sorting on the integer cast
            ' keeps months in numeric order: as text, "10" would sort before "2", but as integers
            ' 2 comes before 10.
            sSQL = "SELECT Fin_AR_InvestmentTaxAllowance_Deduct_Code, B.Code, B.Description, FiscalMonth " & _
                   "FROM Trx_AR_InvestmentTaxAllowance_Deduct A WITH (NOLOCK) INNER JOIN M_AR_BizSource B WITH (NOLOCK) ON " & _
                   "     A.Fin_AR_BizSource_Code = B.Fin_AR_BizSource_Code " & _
                   "WHERE A.CompanyID = '" & SqlEscape(gCompanyID) & "' AND CAST(FiscalMonth as int)<> '99' AND " & _
                   "      FiscalYear = '" & SqlEscape(gCurrentYear) & "' ORDER BY CAST(A.FiscalMonth as int)"

            dsTemp = gf_ExecuteDataset(sSQL)

            With dgvSummary.dgvData
                .DataSource = dsTemp.Tables(0)
                .Refresh()
                ' The code column is hidden but stays in the bound table, so each grid row still
                ' carries its record code.
                .Columns("Fin_AR_InvestmentTaxAllowance_Deduct_Code").Visible = False
                .Columns("Code").HeaderText = "Business Source Code"
                .Columns("Code").Width = 120
                .Columns("Description").HeaderText = "Business Source Description"
                .Columns("Description").Width = 220
                ' Column names must match the SELECT list exactly, because the grid looks columns
                ' up by name after binding.
                .Columns("FiscalMonth").HeaderText = "Period"
                .Columns("FiscalMonth").Width = 85
            End With

            ' The lookups are initialised after the grid has been bound, using the year box and
            ' period label passed in alongside them.
            gs_ARTranxInitializePeriod(txtYear, cboPeriod, lblPeriod)
            gs_ARTranxInitializeBiz(cboBizSource, True, True)

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Function

    ''' <summary>
    ''' Shows the computed figures for one fiscal month and business source: a stored procedure
    ''' returns every amount through output parameters, and a separate query fetches the saved
    ''' remark.
    ''' </summary>
    Public Sub gs_RetrieveRecordIncludeBalBF(  _
                                ByRef cboBizSource As DrateTix.FMerge_LookUp, _
                                ByRef sFiscalMonth As String, _
                                ByRef txtStatutory As DrateTix.FMerge_NumberBox, _
                                ByRef txtBalanceBF As DrateTix.FMerge_NumberBox, _
                                ByRef txtHistoricalAdjustment As DrateTix.FMerge_NumberBox, _
                                ByRef txtCurrent As DrateTix.FMerge_NumberBox, _
                                ByRef txtCurrentAmtForfeited As DrateTix.FMerge_NumberBox, _
                                ByRef txtUtilised As DrateTix.FMerge_NumberBox, _
                                ByRef txtBFCurrent As DrateTix.FMerge_NumberBox, _
                                ByRef txtBFAmtForfeited As DrateTix.FMerge_NumberBox, _
                                ByRef txtBFUtilised As DrateTix.FMerge_NumberBox, _
                                ByRef txtRemarks As DrateTix.FMerge_TextBox)

        Dim dsTemp As DataSet
        Dim sSQL As String
        Dim sSPName As String

        Dim param4 As SqlParameter
        Dim param5 As SqlParameter
        Dim param6 As SqlParameter
        Dim param7 As SqlParameter
        Dim param8 As SqlParameter
        Dim param12 As SqlParameter
        Dim param13 As SqlParameter
        Dim param14 As SqlParameter
        Dim param15 As SqlParameter

        Dim paramCompanyID As SqlParameter
        Dim paramYear As SqlParameter
        Dim paramPeriod As SqlParameter
        Dim paramBizSource As SqlParameter
        Dim paramComputed As SqlParameter

        Try
            dsTemp = New DataSet
            ' The procedure takes company, year, period and business source as input; all other
            ' parameters declared below are outputs it fills.
            sSPName = "Finproc_Trx_AR_InvestmentTaxAllowance_Deduct_Computation"

            '/* Create Parameters */
            paramCompanyID = New SqlParameter("@sCompanyID", SqlDbType.NVarChar, 20)
            paramYear = New SqlParameter("@sYear", SqlDbType.NVarChar, 20)
            paramPeriod = New SqlParameter("@sPeriod", SqlDbType.NVarChar, 20)
            paramBizSource = New SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.Int)
            paramComputed = New SqlParameter("@nComputedAmount", SqlDbType.Float)

            param4 = New SqlParameter("@nBalanceBF ", SqlDbType.Float)
            param5 = New SqlParameter("@cbfHistoricalAdjustment", SqlDbType.Float)
            param6 = New SqlParameter("@cbfCurrentYear", SqlDbType.Float)
            param7 = New SqlParameter("@cbfAmountForfeithed", SqlDbType.Float)
            param8 = New SqlParameter("@cbfUtilised ", SqlDbType.Float)
            param12 = New SqlParameter("@HistoricalAdjustment", SqlDbType.Float)
            param13 = New SqlParameter("@CurrentYear", SqlDbType.Float)
            param14 = New SqlParameter("@AmountForfeithed", SqlDbType.Float)
            param15 = New SqlParameter("@Utilised ", SqlDbType.Float)

            paramCompanyID.Value = gCompanyID
            paramYear.Value = gCurrentYear
            paramPeriod.Value = sFiscalMonth
            ' The business source key is taken from the lookup's Fin_AR_BizSource_Code column, not
            ' from its displayed text.
            paramBizSource.Value = cboBizSource.Text("Fin_AR_BizSource_Code")
            ' Only the first four parameters carry input values. The rest are output-only, so the
            ' amounts shown come entirely from the procedure and none are read from the form.
            paramComputed.Direction = ParameterDirection.Output

            param4.Direction = ParameterDirection.Output
            param5.Direction = ParameterDirection.Output
            param6.Direction = ParameterDirection.Output
            param7.Direction = ParameterDirection.Output
            param8.Direction = ParameterDirection.Output
            param12.Direction = ParameterDirection.Output
            param13.Direction = ParameterDirection.Output
            param14.Direction = ParameterDirection.Output
            param15.Direction = ParameterDirection.Output

            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSPName, paramCompanyID, _
                                                                            paramYear, _
                                                                            paramPeriod, _
                                                                            paramBizSource, _
                                                                            paramComputed, _
                                                                            param4, _
                                                                            param5, _
                                                                            param6, _
                                                                            param7, _
                                                                            param8, _
                                                                            param12, _
                                                                            param13, _
                                                                            param14, _
                                                                            param15)

            ' FormatNumber receives False as its digit count; False converts to 0, so each amount
            ' is shown with no decimal places. param12 to param15 fill the current-year boxes and
            ' param6 to param8 the brought-forward boxes; param5 is returned but not displayed.
            txtStatutory.Text = FormatNumber(IsDBNumberNull(paramComputed.Value), False)
            txtBalanceBF.Text = FormatNumber(IsDBNumberNull(param4.Value), False)
            txtHistoricalAdjustment.Text = FormatNumber(IsDBNumberNull(param12.Value), False)
            txtCurrent.Text = FormatNumber(IsDBNumberNull(param13.Value), False)
            txtCurrentAmtForfeited.Text = FormatNumber(IsDBNumberNull(param14.Value), False)
            txtUtilised.Text = FormatNumber(IsDBNumberNull(param15.Value), False)
            txtBFCurrent.Text = FormatNumber(IsDBNumberNull(param6.Value), False)
            txtBFAmtForfeited.Text = FormatNumber(IsDBNumberNull(param7.Value), False)
            txtBFUtilised.Text = FormatNumber(IsDBNumberNull(param8.Value), False)

            ' The month is compared after casting the stored value to int, so the passed month is
            ' converted as well. A stored "03" and a passed "3" both compare as 3 and match.
            sSQL = "SELECT Description FROM Trx_AR_InvestmentTaxAllowance_Deduct WITH (NOLOCK) " & _
                   "WHERE CompanyID ='" & SqlEscape(gCompanyID) & "' AND FiscalYear ='" & SqlEscape(gCurrentYear) & "' AND "
            sSQL = sSQL & "       CAST(FiscalMonth as int)='" & SqlEscape(sFiscalMonth) & "' AND "
            sSQL = sSQL & "       Fin_AR_BizSource_Code = '" & SqlEscape(cboBizSource.Text("Fin_AR_BizSource_Code")) & "'"

            dsTemp = gf_ExecuteDataset(sSQL)

            With dsTemp
                ' When no table comes back the remark box keeps its previous text; an empty table
                ' clears it, and otherwise the first row's Description is used.
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            txtRemarks.Text = CStr(.Rows(0).Item("Description"))
                        Else
                            txtRemarks.Text = ""
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)

        End Try

    End Sub

    ''' <summary>
    ''' Checks run in a fixed order: AR profile, period, business source, then duplicates. The first
    ''' failure returns False at once, so at most one check is reported per call, and an exception
    ''' also yields False.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef ErrorProvider As System.Windows.Forms.ErrorProvider, _
                                ByRef sFinCode As String, _
                                ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                ByRef cboBizSource As DrateTix.FMerge_LookUp) As Boolean

        Dim dsTemp As DataSet
        Dim sSQL As String

        Try
            ' The result starts as True and stays True only if every check below passes.
            gf_Validate = True
            ' Clearing first removes error marks left over from an earlier validation pass.
            ErrorProvider.Clear()

            '/* CHECK For AR Profile */
            If Not gf_DetermineIsARProfileExists() Then
                ' A missing AR profile is reported by message rather than through the
                ' ErrorProvider, because no control is at fault.
                gclsError.gf_ErrorHandler("NoARProfile", MessageBoxButtons.OK, MessageBoxIcon.Error, True)
                Return False
            End If

            dsTemp = New DataSet

            ' With a transaction year type of "YEAR" no period is needed, so an empty period is
            ' accepted.
            If gTransactionYearType <> "YEAR" Then
                If cboPeriod.Text.Trim = "" Then
                    ErrorProvider.SetError(cboPeriod, clsError.resourcesError.GetString("InvARPeriod"))
                    Return False
                End If
            End If

            '/* Validated Business Source */
            If gf_ARTranxValidatedBiz(ErrorProvider, cboBizSource) = False Then
                Return False
            End If

            ' A row with the same company, year, month and business source counts as a duplicate.
            sSQL = "SELECT * FROM Trx_AR_InvestmentTaxAllowance_Deduct WITH (NOLOCK) " & _
                   "WHERE CompanyID = '" & SqlEscape(gCompanyID) & "' AND FiscalYear = '" & SqlEscape(gCurrentYear) & "' AND " & _
                   "       FiscalMonth = '" & SqlEscape(cboPeriod.Text("FiscalMonth")) & "' AND " & _
                   "       Fin_AR_BizSource_Code = '" & SqlEscape(cboBizSource.Text("Fin_AR_BizSource_Code")) & "'"

            ' When an existing record is being edited its own code is excluded, so saving it
            ' unchanged is not reported as a duplicate of itself.
            If sFinCode <> "" Then
                sSQL = sSQL & " AND Fin_AR_InvestmentTaxAllowance_Deduct_Code <> '" & SqlEscape(sFinCode) & "'"
            End If

            dsTemp = gf_ExecuteDataset(sSQL)

            '/* Check whether record is exists or not */
            With dsTemp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' The period control is marked only when periods are in use. The
                            ' business source control is always marked, so in "YEAR" mode it alone
                            ' carries the error.
                            If gTransactionYearType <> "YEAR" Then
                                ErrorProvider.SetError(cboPeriod, clsError.resourcesError.GetString("InvalidDuplicateRecords"))
                            End If
                            ErrorProvider.SetError(cboBizSource, clsError.resourcesError.GetString("InvalidDuplicateRecords"))
                            Return False
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            Return False

        End Try

    End Function

    '/* Sql parameters to invoke stored procedure */
    Public Overloads Function gf_DeleteRecord(ByRef sFinCode As String, ByRef sFormName As String) As Boolean

        ' Deletes one record by code. The record's year, month and business source are read before
        ' the delete, while the row still exists, so the audit trail can describe what was
        ' removed.
        Dim param0 As SqlParameter

        Dim sSPName As String
        Dim sFiscalMonth As String
        Dim sFiscalYear As String
        Dim sCode As String
        Dim sDescription As String

        Try

            sFiscalMonth = ""
            sFiscalYear = ""
            sCode = ""
            sDescription = ""

            ' An empty code returns the default False without touching the database.
            If sFinCode = "" Then Exit Function

            sSPName = "Finproc_Trx_AR_InvestmentTaxAllowance_DeductDelete"
            param0 = New SqlParameter("@Fin_AR_InvestmentTaxAllowance_Deduct_Code", SqlDbType.Int)
            ' The code string is assigned to an Int parameter, so it must hold a whole number or
            ' the call fails and the handler returns False.
            param0.Value = sFinCode

            '/* Insert Audit Trail */
            gf_RetrieveExistingCode(sFinCode, sFiscalMonth, sFiscalYear, sCode, sDescription)
            ' The audit row is written before the delete. If it returns False the procedure never
            ' runs and the record stays.
            If gf_AuditTrialInsert(sFormName, "", "", "", "", "", sCode, sDescription, "", "", sFiscalMonth, sFiscalYear, "", "Delete", False) = False Then
                Return False
            End If

            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSPName, param0)

            ' True means the delete procedure ran without raising; any exception goes to the
            ' handler and the method returns False.
            Return True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Inserts when sFinCode is empty and updates the record with that code otherwise. An audit row
    ''' is written first, and only after it succeeds is the stored procedure called.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef sFinCode As String, _
                                  ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                  ByRef cboBizSource As DrateTix.FMerge_LookUp, _
                                  ByRef txtHistoricalAdjustment As DrateTix.FMerge_NumberBox, _
                                  ByRef txtCurrent As DrateTix.FMerge_NumberBox, _
                                  ByRef txtCurrentAmtForfeited As DrateTix.FMerge_NumberBox, _
                                  ByRef txtUtilised As DrateTix.FMerge_NumberBox, _
                                  ByRef txtRemarks As DrateTix.FMerge_TextBox, _
                                  ByRef sFormName As String) As Boolean

        Dim param0 As SqlParameter
        Dim param1 As SqlParameter
        Dim param2 As SqlParameter
        Dim param3 As SqlParameter
        Dim param4 As SqlParameter
        Dim param5 As SqlParameter
        Dim param6 As SqlParameter
        Dim param7 As SqlParameter
        Dim param8 As SqlParameter
        Dim param9 As SqlParameter

        Dim sAuditTrial As String
        Dim sSPName As String

        Try
            sAuditTrial = ""

            param0 = New SqlParameter("@CompanyID", SqlDbType.Int)
            param1 = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            param2 = New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            param3 = New SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.Int)
            ' Precision 22 with scale 7 allows 15 digits before the decimal point and 7 after it,
            ' for example 123456789012345.1234567.
            param4 = New SqlParameter("@HistoricalAdjustment", SqlDbType.Decimal) With {.Precision = 22, .Scale = 7}
            param5 = New SqlParameter("@CurrentYear", SqlDbType.Decimal) With {.Precision = 22, .Scale = 7}
            param6 = New SqlParameter("@AmountForfeithed", SqlDbType.Decimal) With {.Precision = 22, .Scale = 7}
            param7 = New SqlParameter("@Utilised", SqlDbType.Decimal) With {.Precision = 22, .Scale = 7}
            param8 = New SqlParameter("@Description", SqlDbType.NVarChar, 100)
            param9 = New SqlParameter("@Fin_AR_Trx_ReturnCode", SqlDbType.Int)


            ' The tenth argument differs by mode. On insert it is the output
            ' @Fin_AR_Trx_ReturnCode; on update param9 is replaced by a new
            ' @Fin_AR_InvestmentTaxAllowance_Deduct_Code input that carries the record code.
            If sFinCode = "" Then
                sSPName = "Finproc_Trx_AR_InvestmentTaxAllowance_DeductInsert"
                param9.Direction = ParameterDirection.Output
                param9.Value = ""
                param9.Value = 0
                ' sAuditTrial records the operation, "Insert" or "Update", as the action in the
                ' audit row.
                sAuditTrial = "Insert"
            Else
                sSPName = "Finproc_Trx_AR_InvestmentTaxAllowance_DeductUpdate"
                param9 = New SqlParameter("@Fin_AR_InvestmentTaxAllowance_Deduct_Code", SqlDbType.Int)
                param9.Value = sFinCode
                sAuditTrial = "Update"
            End If


            param0.Value = gCompanyID
            param1.Value = gCurrentYear
            ' Period and business source are read from the lookups' key columns. The amounts and
            ' the remark come from the form boxes through the null helpers.
            param2.Value = cboPeriod.Text("FiscalMonth")
            param3.Value = cboBizSource.Text("Fin_AR_BizSource_Code")
            param4.Value = IsDBNumberNull(txtHistoricalAdjustment.Text)
            param5.Value = IsDBNumberNull(txtCurrent.Text)
            param6.Value = IsDBNumberNull(txtCurrentAmtForfeited.Text)
            param7.Value = IsDBNumberNull(txtUtilised.Text)
            param8.Value = IsDBStrNull(txtRemarks.Text)


            ' The audit row stores the business source code and its displayed text, the year and
            ' the month. A False result stops the save before the procedure runs.
            If gf_AuditTrialInsert(sFormName, _
                                   "", _
                                   "", _
                                   "", _
                                   "", _
                                   "", _
                                   cboBizSource.Text("Code"), _
                                   cboBizSource.Text, _
                                   "", "", _
                                   gCurrentYear, param2.Value, _
                                   "", sAuditTrial, False) = False Then
                Return False
            End If

            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSPName, param0, _
                                                                            param1, _
                                                                            param2, _
                                                                            param3, _
                                                                            param4, _
                                                                            param5, _
                                                                            param6, _
                                                                            param7, _
                                                                            param8, _
                                                                            param9)
            ' True means the procedure ran without raising; an exception leads to the handler and
            ' False.
            Return True

        Catch ex As Exception
            gf_SaveRecord = False
            gclsError.gf_ErrorHandler(ex, True)
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Fills the ByRef strings from the first row matching the code within the current company,
    ''' joined to M_AR_BizSource. Description here is the business source description, not the
    ''' record's remark. If no row is found the strings keep the values the caller passed in.
    ''' </summary>
    Private Function gf_RetrieveExistingCode(ByRef sFinCode As String, _
                                             ByRef sFiscalYear As String, _
                                             ByRef sFiscalMonth As String, _
                                             ByRef sCode As String, _
                                             ByRef sDescription As String) As Boolean

        Dim dsTemp As DataSet
        Dim sSQL As String

        Try
            dsTemp = New DataSet
            sSQL = "SELECT FiscalYear, FiscalMonth, Code, B.Description " & _
                   "FROM Trx_AR_InvestmentTaxAllowance_Deduct A WITH (NOLOCK) INNER JOIN M_AR_BizSource B WITH (NOLOCK) ON " & _
                   "     A.Fin_AR_BizSource_Code = B.Fin_AR_BizSource_Code " & _
                   "WHERE A.CompanyID = '" & SqlEscape(gCompanyID) & "' AND Fin_AR_InvestmentTaxAllowance_Deduct_Code = '" & SqlEscape(sFinCode) & "'"

            dsTemp = gf_ExecuteDataset(sSQL)

            '/* Check whether record is exists or not */
            With dsTemp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            sFiscalYear = CStr(.Rows(0).Item("FiscalYear"))
                            sFiscalMonth = CStr(.Rows(0).Item("FiscalMonth"))
                            sCode = CStr(.Rows(0).Item("Code"))
                            sDescription = CStr(.Rows(0).Item("Description"))
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            ' The exception is rethrown unchanged, so the caller's own handler deals with it; from
            ' gf_DeleteRecord, that means the delete is abandoned before the audit row is written.
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Loads a record's month and business source into the two lookups through ReturnID. The query
    ''' filters on the code alone, and True is returned even when no row matches, in which case the
    ''' lookups are left unchanged.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, _
                                      ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                      ByRef cboBizSource As DrateTix.FMerge_LookUp) As Boolean

        Dim dsTemp As DataSet
        Dim sSQL As String

        Try
            ' Only the first row is used, because a code identifies a single record.
            dsTemp = New DataSet
            sSQL = "SELECT FiscalMonth, Fin_AR_BizSource_Code " & _
                   "FROM Trx_AR_InvestmentTaxAllowance_Deduct WITH (NOLOCK) " & _
                   "WHERE Fin_AR_InvestmentTaxAllowance_Deduct_Code = '" & SqlEscape(sFinCode) & "'"

            dsTemp = gf_ExecuteDataset(sSQL)

            '/* Check whether record is exists or not */
            With dsTemp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            cboPeriod.ReturnID(IsDBStrNull(.Rows(0).Item("FiscalMonth")), "FiscalMonth")
                            cboBizSource.ReturnID(IsDBStrNull(.Rows(0).Item("Fin_AR_BizSource_Code")), "Fin_AR_BizSource_Code")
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
    ''' Resolves the record code for a month and business source in the current company and year,
    ''' returning it in sFinCode.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, ByRef sFiscalMonth As String, ByRef cboBizSource As DrateTix.FMerge_LookUp) As Boolean

        Dim dsTemp As DataSet
        Dim sSQL As String

        Try
            gf_RetrieveRecord = True
            dsTemp = New DataSet

            ' sFinCode is reset first, so an empty value after the call means no record exists,
            ' which the save path treats as an insert.
            sFinCode = ""

            sSQL = "SELECT Fin_AR_InvestmentTaxAllowance_Deduct_Code " & _
                   "FROM Trx_AR_InvestmentTaxAllowance_Deduct WITH (NOLOCK) " & _
                   "WHERE CompanyID = '" & SqlEscape(gCompanyID) & "' AND FiscalYear = '" & SqlEscape(gCurrentYear) & "' AND " & _
                   "       FiscalMonth = '" & SqlEscape(sFiscalMonth) & "' AND Fin_AR_BizSource_Code = '" & SqlEscape(cboBizSource.Text("Fin_AR_BizSource_Code")) & "'"

            dsTemp = gf_ExecuteDataset(sSQL)

            With dsTemp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' The first matching row supplies the code; the duplicate check in
                            ' gf_Validate keeps one row per company, year, month and business
                            ' source.
                            sFinCode = CStr(.Rows(0).Item("Fin_AR_InvestmentTaxAllowance_Deduct_Code"))
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            ' Any failure returns False, while a lookup that finds no row still returns True with
            ' sFinCode empty.
            gclsError.gf_ErrorHandler(ex, True)
            Return False
            
        End Try
    End Function

    ''' <summary>
    ''' Checks the user group's permission on the "MultiTaxIncentive" form key: save permission when
    ''' blnIsSave is True, delete permission otherwise. Errors are reported and return False.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean

        Try
            gf_ValidateUserSecurities = True
            If blnIsSave Then
                gf_ValidateUserSecurities = gf_ValidateAllowSaveForm("MultiTaxIncentive", UserGroupId)
            Else
                gf_ValidateUserSecurities = gf_ValidateAllowDeleteForm("MultiTaxIncentive", UserGroupId)
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            Return False

        End Try
    End Function

    '/* Doubles single quotes so a value can stand inside a SQL string literal */
    Private Shared Function SqlEscape(ByVal sValue As String) As String
        ' For example, the input it's becomes it''s, which the database reads back as a single
        ' quote inside the literal.
        Return Replace(sValue, "'", "''")
    End Function

End Class
