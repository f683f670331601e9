' Keeps investment tax allowance transactions for the current company and fiscal year, one per
' period and business source. A form fills its summary grid and lookups through the
' gf_IntializeForm overload. It reads computed balances through gs_RetrieveRecordIncludeBalBF and
' checks input with the gf_Validate overload. It then calls gf_SaveRecord or gf_DeleteRecord, and
' each of these writes an audit trail entry before running its stored procedure. Every query is
' scoped by the globals gCompanyID and gCurrentYear, and gTransactionYearType decides whether a
' period is required. gf_SaveRecord inserts when sFinCode is empty and updates otherwise, so the
' code resolved by the second gf_RetrieveRecord overload decides which of the two happens.
Option Strict Off
Option Explicit On
Imports DrateTix

''' <summary>
''' The parameterless overrides inherited from clsData have empty bodies, so they return False or
''' Nothing. The working logic is in the Overloads versions, which take the form's controls as
''' arguments.
''' </summary>
Public Class clsTrxAR_InvestmentTaxAllowance
    Inherits clsData

#Region "Primary Function"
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
    ''' Binds the summary grid to this company's records for the current year, then sets up the
    ''' period and business source lookups. Any exception goes to gclsError and is shown to the
    ''' user, so the form stays open with whatever was already set.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef dgvSummary As DrateTix.FMerge_DataGridView_Ext, _
                                    ByRef txtYear As DrateTix.FMerge_TextBox, _
                                    ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                    ByRef lblPeriod As System.Windows.Forms.Label, _
                                    ByRef cboBizSource As DrateTix.FMerge_LookUp) As Boolean

        Dim dtsTemp As DataSet
        Dim sSQL As String

        Try
            ' Period 99 is excluded by comparing the month as an integer. Sorting on
            ' CAST(FiscalMonth as int) puts month "10" after "9"; a text sort would place it
            ' between "1" and "2".
            sSQL = "SELECT Fin_AR_InvestmentTaxAllowance_Code, B.Code, B.Description, " & _
                            "FiscalMonth FROM Trx_AR_InvestmentTaxAllowance A WITH (NOLOCK) INNER JOIN " & _
                            "M_AR_BizSource B WITH (NOLOCK) ON      A.Fin_AR_BizSource_Code = B.Fin_AR_BizSource_Code WHERE " & _
                            "A.CompanyID = '" & gCompanyID & _
                            "' AND CAST(FiscalMonth as int)<> '99' AND " & _
                            "      FiscalYear = '" & gCurrentYear & "' " & _
                            "ORDER BY CAST(A.FiscalMonth as int)"
            dtsTemp = clsConnection.gf_ExecuteDataset(sSQL)

            With dgvSummary.dgvData
                ' Columns exist only after the DataSource is bound, so the column setup below must
                ' follow this line. The key column is hidden but stays in the bound table for row
                ' lookups.
                .DataSource = dtsTemp.Tables(0)
                .Refresh()
                .Columns("Fin_AR_InvestmentTaxAllowance_Code").Visible = False
                .Columns("Code").HeaderText = "Business Source Code"
                .Columns("Code").Width = 120
                .Columns("Description").HeaderText = "Business Source Description"
                .Columns("Description").Width = 220
                .Columns("FiscalMonth").HeaderText = "Period"
                .Columns("FiscalMonth").Width = 85
            End With

            ' The lookups are set up after the grid. A failure in the grid query therefore skips
            ' them, because control jumps straight to the Catch.
            clsARExtended.gs_ARTranxInitializePeriod(txtYear, cboPeriod, lblPeriod)
            clsARExtended.gs_ARTranxInitializeBiz(cboBizSource, True, True)

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    Public Sub gs_RetrieveRecordIncludeBalBF(ByRef cboBizSource As DrateTix.FMerge_LookUp, _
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

        Dim sSQL As String
        Dim dtsTemp As DataSet
        Dim sSPName As String

        Dim ParaAmount As SqlClient.SqlParameter
        Dim ParaBFBal As SqlClient.SqlParameter
        Dim ParaBFHisAdjust As SqlClient.SqlParameter
        Dim ParaBFCurrentYear As SqlClient.SqlParameter
        Dim ParaBFAmtForfeited As SqlClient.SqlParameter
        Dim ParaBFAmtUtilised As SqlClient.SqlParameter
        Dim ParaHistAdjust As SqlClient.SqlParameter
        Dim ParaCurrentYear As SqlClient.SqlParameter
        Dim ParaAmtForfeited As SqlClient.SqlParameter
        Dim ParaAmtUtilised As SqlClient.SqlParameter
        Dim ParaCompanyID As SqlClient.SqlParameter
        Dim ParaYear As SqlClient.SqlParameter
        Dim ParaPeriod As SqlClient.SqlParameter
        Dim ParaSource As SqlClient.SqlParameter
        Dim iParaCount As Integer

        Try
            dtsTemp = New DataSet
            sSPName = "Finproc_Trx_AR_InvestmentTaxAllowance_Computation"

            'Declare parameters
            ParaCompanyID = New SqlClient.SqlParameter("@sCompanyID", SqlDbType.NVarChar, 20)
            ParaYear = New SqlClient.SqlParameter("@sYear", SqlDbType.NVarChar, 20)
            ParaPeriod = New SqlClient.SqlParameter("@sPeriod", SqlDbType.NVarChar, 20)
            ' The business source parameter is an Int, but its value comes from the lookup's
            ' Fin_AR_BizSource_Code column text, so the provider converts it when the command
            ' runs.
            ParaSource = New SqlClient.SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.Int)
            ParaAmount = New SqlClient.SqlParameter("@nComputedAmount", SqlDbType.Float)
            ParaBFBal = New SqlClient.SqlParameter("@nBalanceBF ", SqlDbType.Float)
            ParaBFHisAdjust = New SqlClient.SqlParameter("@cbfHistoricalAdjustment", SqlDbType.Float)
            ParaBFCurrentYear = New SqlClient.SqlParameter("@cbfCurrentYear", SqlDbType.Float)
            ParaBFAmtForfeited = New SqlClient.SqlParameter("@cbfAmountForfeithed", SqlDbType.Float)
            ParaBFAmtUtilised = New SqlClient.SqlParameter("@cbfUtilised ", SqlDbType.Float)
            ParaHistAdjust = New SqlClient.SqlParameter("@HistoricalAdjustment", SqlDbType.Float)
            ParaCurrentYear = New SqlClient.SqlParameter("@CurrentYear", SqlDbType.Float)
            ParaAmtForfeited = New SqlClient.SqlParameter("@AmountForfeithed", SqlDbType.Float)
            ParaAmtUtilised = New SqlClient.SqlParameter("@Utilised ", SqlDbType.Float)

            'Insert Parameters values
            ParaCompanyID.Value = gCompanyID
            ParaYear.Value = gCurrentYear
            ParaPeriod.Value = sFiscalMonth
            ParaSource.Value = cboBizSource.Text("Fin_AR_BizSource_Code")
            ' All ten amount parameters are outputs only. They have no value until
            ' gf_ExecuteStoredProcedure returns, so the text boxes are filled after that call.
            ParaAmount.Direction = ParameterDirection.Output
            ParaBFBal.Direction = ParameterDirection.Output
            ParaBFHisAdjust.Direction = ParameterDirection.Output
            ParaBFCurrentYear.Direction = ParameterDirection.Output
            ParaBFAmtForfeited.Direction = ParameterDirection.Output
            ParaBFAmtUtilised.Direction = ParameterDirection.Output
            ParaHistAdjust.Direction = ParameterDirection.Output
            ParaCurrentYear.Direction = ParameterDirection.Output
            ParaAmtForfeited.Direction = ParameterDirection.Output
            ParaAmtUtilised.Direction = ParameterDirection.Output

            iParaCount = 4
            clsConnection.gf_ExecuteStoredProcedure(iParaCount, _
                                                    sSPName, _
                                                    ParaCompanyID, _
                                                    ParaYear, _
                                                    ParaPeriod, _
                                                    ParaSource, _
                                                    ParaAmount, _
                                                    ParaBFBal, _
                                                    ParaBFHisAdjust, _
                                                    ParaBFCurrentYear, _
                                                    ParaBFAmtForfeited, _
                                                    ParaBFAmtUtilised, _
                                                    ParaHistAdjust, _
                                                    ParaCurrentYear, _
                                                    ParaAmtForfeited, _
                                                    ParaAmtUtilised)

            ' Every output goes through clsExtended.IsDBNumberNull and then FormatNumber with
            ' False, so all nine boxes use the same conversion and format.
            txtStatutory.Text = _
                clsExtended.FormatNumber(clsExtended.IsDBNumberNull(ParaAmount.Value), False)
            txtBalanceBF.Text = _
                clsExtended.FormatNumber(clsExtended.IsDBNumberNull(ParaBFBal.Value), False)
            txtHistoricalAdjustment.Text = _
                clsExtended.FormatNumber(clsExtended.IsDBNumberNull(ParaHistAdjust.Value), False)
            txtCurrent.Text = _
                clsExtended.FormatNumber(clsExtended.IsDBNumberNull(ParaCurrentYear.Value), False)
            txtCurrentAmtForfeited.Text = _
                clsExtended.FormatNumber(clsExtended.IsDBNumberNull(ParaAmtForfeited.Value), False)
            txtUtilised.Text = _
                clsExtended.FormatNumber(clsExtended.IsDBNumberNull(ParaAmtUtilised.Value), False)
            txtBFCurrent.Text = _
                clsExtended.FormatNumber(clsExtended.IsDBNumberNull(ParaBFCurrentYear.Value), False)
            txtBFAmtForfeited.Text = _
                clsExtended.FormatNumber(clsExtended.IsDBNumberNull(ParaBFAmtForfeited.Value), False)
            txtBFUtilised.Text = _
                clsExtended.FormatNumber(clsExtended.IsDBNumberNull(ParaBFAmtUtilised.Value), False)

            ' The month is compared through CAST(FiscalMonth as int), so a stored "03" matches an
            ' sFiscalMonth of "3". Embedded quotes in the month and source code are doubled before
            ' they go into the literal.
            sSQL = "SELECT Description FROM Trx_AR_InvestmentTaxAllowance WITH (NOLOCK) WHERE CompanyID ='" & gCompanyID & _
                "' AND FiscalYear ='" & gCurrentYear & _
                "' AND       CAST(FiscalMonth as int)='" & Replace(sFiscalMonth, "'", "''") & _
                "' AND       Fin_AR_BizSource_Code = '" & Replace(cboBizSource.Text("Fin_AR_BizSource_Code"), "'", "''") & "'"
            dtsTemp = clsConnection.gf_ExecuteDataset(sSQL)

            With dtsTemp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' Only the first matching row's Description is used.
                            txtRemarks.Text = CStr(.Rows(0)("Description"))
                        Else
                            ' Clearing the box when no row matches keeps an earlier record's
                            ' remark from showing against a period that has none. If no table
                            ' comes back at all, the box is left as it was.
                            txtRemarks.Text = ""
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            ' The sub has no return value, so the caller learns nothing of a failure. Boxes filled
            ' before the exception keep their new values.
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Sub

    ''' <summary>
    ''' Runs four checks in order and stops at the first one that fails: AR profile exists, period
    ''' chosen, business source valid, no duplicate record. It returns True only when all four pass.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef ErrorProvider As System.Windows.Forms.ErrorProvider, _
                                ByRef sFinCode As String, _
                                ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                ByRef cboBizSource As DrateTix.FMerge_LookUp) As Boolean

        Dim sSQL As String
        Dim dtsValidate As DataSet

        Try
            ' The result starts as True, and each failing check sets it to False and leaves by
            ' Exit Try, so no later check runs.
            gf_Validate = True
            ' Clearing first removes error marks left by an earlier validation, so only the
            ' current failure is flagged.
            ErrorProvider.Clear()
            dtsValidate = New DataSet

            'Check AR Profile
            If clsExtended.gf_DetermineIsARProfileExists() = False Then
                gclsError.gf_ErrorHandler("NoARProfile", MessageBoxButtons.OK, MessageBoxIcon.Error, True)
                gf_Validate = False
                Exit Try
            End If

            'Validate Period if empty
            If gTransactionYearType <> "YEAR" Then
                If cboPeriod.Text.Trim = "" Then
                    ErrorProvider.SetError(cboPeriod, clsError.resourcesError.GetString("InvARPeriod"))
                    gf_Validate = False
                    Exit Try
                End If
            End If

            'Validate Business Source
            If Not clsARExtended.gf_ARTranxValidatedBiz(ErrorProvider, cboBizSource) Then
                gf_Validate = False
                Exit Try
            End If

            'Validate for duplicate records
            sSQL = "SELECT * FROM Trx_AR_InvestmentTaxAllowance WITH (NOLOCK) WHERE CompanyID = '" & gCompanyID & _
                "' AND FiscalYear = '" & gCurrentYear & _
                "' AND       FiscalMonth = '" & Replace(cboPeriod.Text("FiscalMonth"), "'", "''") & _
                "' AND       Fin_AR_BizSource_Code = '" & Replace(cboBizSource.Text("Fin_AR_BizSource_Code"), "'", "''") & "'"
            ' When editing, the record being saved is excluded so it does not count as its own
            ' duplicate. For a new record, sFinCode is empty and any match is a duplicate.
            If sFinCode <> "" Then
                sSQL = sSQL & " AND Fin_AR_InvestmentTaxAllowance_Code <> '" & Replace(sFinCode, "'", "''") & "'"
            End If

            dtsValidate = clsConnection.gf_ExecuteDataset(sSQL)

            With dtsValidate
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' The period is marked only when periods are in use. The business
                            ' source is always marked.
                            If gTransactionYearType <> "YEAR" Then
                                ErrorProvider.SetError(cboPeriod, clsError.resourcesError.GetString("InvalidDuplicateRecords"))
                            End If
                            ErrorProvider.SetError(cboBizSource, clsError.resourcesError.GetString("InvalidDuplicateRecords"))
                            gf_Validate = False

                            Exit Try
                        End If
                    End With
                End If
            End With


        Catch ex As Exception
            ' Unlike most handlers in this class, this one passes False. The method then reports
            ' the failure as a failed validation.
            gclsError.gf_ErrorHandler(ex, False)
            gf_Validate = False
        End Try
    End Function

    ''' <summary>
    ''' Deletes one record by its code after writing a "Delete" audit entry. An empty sFinCode
    ''' leaves at once, with no audit and no delete, and the function returns its default of False.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef sFinCode As String, ByRef sFormName As String) As Boolean
        Dim sSPName As String
        Dim ParaTrxCode As SqlClient.SqlParameter
        Dim iParaCount As Integer
        Dim sFiscalYear As String
        Dim sFiscalMonth As String
        Dim sCode As String
        Dim sDescription As String

        Try
            ' These start empty so that, if gf_RetrieveExistingCode finds no row, the audit entry
            ' gets blanks instead of unassigned strings.
            sFiscalYear = ""
            sFiscalMonth = ""
            sCode = ""
            sDescription = ""

            If sFinCode = "" Then Exit Try

            'Delete record
            sSPName = "Finproc_Trx_AR_InvestmentTaxAllowanceDelete"
            ParaTrxCode = New SqlClient.SqlParameter("@Fin_AR_InvestmentTaxAllowance_Code", SqlDbType.Int)
            ' The string code is assigned to an Int parameter and is converted when the procedure
            ' runs.
            ParaTrxCode.Value = sFinCode

            'Audit Trail
            gf_RetrieveExistingCode(sFinCode, sFiscalYear, sFiscalMonth, sCode, sDescription)
            ' If the audit insert returns False, the delete procedure is never called and the
            ' method returns False.
            If Not clsExtended.gf_AuditTrialInsert(sFormName, "", "", "", "", "", sCode, sDescription, "", "", sFiscalYear, sFiscalMonth, _
                                       "", "Delete", False) Then
                gf_DeleteRecord = False
                Exit Try
            End If

            'Process delete
            iParaCount = 4
            clsConnection.gf_ExecuteStoredProcedure(iParaCount, _
                                                    sSPName, _
                                                    ParaTrxCode)


            ' True is set only after the stored procedure returns without throwing.
            gf_DeleteRecord = True
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_DeleteRecord = False
        End Try
    End Function

    ''' <summary>
    ''' Inserts a new record when sFinCode is empty, otherwise updates the existing one. It writes
    ''' the audit entry first, with action "Insert" or "Update", and the save runs only if that
    ''' entry succeeds.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef sFinCode As String, _
                              ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                              ByRef cboBizSource As DrateTix.FMerge_LookUp, _
                              ByRef txtHistoricalAdjustment As DrateTix.FMerge_NumberBox, _
                              ByRef txtCurrent As DrateTix.FMerge_NumberBox, _
                              ByRef txtCurrentAmtForfeited As DrateTix.FMerge_NumberBox, _
                              ByRef txtUtilised As DrateTix.FMerge_NumberBox, _
                              ByRef txtRemarks As DrateTix.FMerge_TextBox, ByRef sFormName As String) As Boolean

        Dim sSPName As String

        Dim ParaCompanyID As SqlClient.SqlParameter
        Dim ParaFiscalYear As SqlClient.SqlParameter
        Dim ParaFiscalMonth As SqlClient.SqlParameter
        Dim ParaBiz As SqlClient.SqlParameter
        Dim ParaAmtForfeited As SqlClient.SqlParameter
        Dim ParaCurrentYear As SqlClient.SqlParameter
        Dim ParaHistoricalAdjust As SqlClient.SqlParameter
        Dim ParaUtilised As SqlClient.SqlParameter
        Dim ParaDesc As SqlClient.SqlParameter
        Dim ParaTrxCode As SqlClient.SqlParameter
        Dim iParaCount As Integer

        Dim sAction As String

        Try
            sAction = ""
            'Declare parameters
            ParaCompanyID = New SqlClient.SqlParameter("@CompanyID", SqlDbType.Int)
            ParaFiscalYear = New SqlClient.SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            ParaFiscalMonth = New SqlClient.SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            ParaBiz = New SqlClient.SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.Int)
            ParaHistoricalAdjust = New SqlClient.SqlParameter("@HistoricalAdjustment", SqlDbType.Decimal)
            ParaCurrentYear = New SqlClient.SqlParameter("@CurrentYear", SqlDbType.Decimal)
            ParaAmtForfeited = New SqlClient.SqlParameter("@AmountForfeithed", SqlDbType.Decimal)
            ParaUtilised = New SqlClient.SqlParameter("@Utilised", SqlDbType.Decimal)
            ParaDesc = New SqlClient.SqlParameter("@Description", SqlDbType.NVarChar, 100)
            ' On insert, this parameter is an output that receives the new record's code.
            ParaTrxCode = New SqlClient.SqlParameter("@Fin_AR_Trx_ReturnCode", SqlDbType.Int)

            'Insert Parameters values
            If sFinCode = "" Then
                sSPName = "Finproc_Trx_AR_InvestmentTaxAllowanceInsert"
                ParaTrxCode.Direction = ParameterDirection.Output
                ParaTrxCode.Value = ""
                ParaTrxCode.Value = 0
                sAction = "Insert"
            Else
                sSPName = "Finproc_Trx_AR_InvestmentTaxAllowanceUpdate"
                ' For an update, the parameter is replaced by an input named
                ' @Fin_AR_InvestmentTaxAllowance_Code that carries the existing code. The update
                ' procedure therefore gets a different last parameter from the insert one.
                ParaTrxCode = New SqlClient.SqlParameter("@Fin_AR_InvestmentTaxAllowance_Code", SqlDbType.Int)
                ParaTrxCode.Value = sFinCode
                sAction = "Update"
            End If

            ParaCompanyID.Value = gCompanyID
            ParaFiscalYear.Value = gCurrentYear
            ' Period and business source come from specific lookup columns, not from the displayed
            ' text, so they hold the stored keys.
            ParaFiscalMonth.Value = cboPeriod.Text("FiscalMonth")
            ParaBiz.Value = cboBizSource.Text("Fin_AR_BizSource_Code")
            ' The amounts go through clsExtended.IsDBNumberNull and the remarks through
            ' clsExtended.IsDBStrNull before being sent, the same conversions used when the record
            ' was read.
            ParaHistoricalAdjust.Value = clsExtended.IsDBNumberNull(txtHistoricalAdjustment.Text)
            ParaCurrentYear.Value = clsExtended.IsDBNumberNull(txtCurrent.Text)
            ParaAmtForfeited.Value = clsExtended.IsDBNumberNull(txtCurrentAmtForfeited.Text)
            ParaUtilised.Value = clsExtended.IsDBNumberNull(txtUtilised.Text)
            ParaDesc.Value = clsExtended.IsDBStrNull(txtRemarks.Text)

            ' The audit uses the lookup's "Code" column as the code and its displayed text as the
            ' description. If this call returns False, the save procedure is skipped and the
            ' method returns False.
            If Not clsExtended.gf_AuditTrialInsert(sFormName, "", "", "", "", "", cboBizSource.Text("Code"), cboBizSource.Text, _
                    "", "", gCurrentYear, ParaFiscalMonth.Value, "", sAction, False) Then
                gf_SaveRecord = False
                Exit Try
            End If
            iParaCount = 4
            clsConnection.gf_ExecuteStoredProcedure(iParaCount, _
                                                    sSPName, _
                                                    ParaCompanyID, _
                                                    ParaFiscalYear, _
                                                    ParaFiscalMonth, _
                                                    ParaBiz, _
                                                    ParaHistoricalAdjust, _
                                                    ParaCurrentYear, _
                                                    ParaAmtForfeited, _
                                                    ParaUtilised, _
                                                    ParaDesc, _
                                                    ParaTrxCode)
            ' True is reached only when the procedure call returns without an exception. The audit
            ' entry is already written by then, whatever the procedure's outcome.
            gf_SaveRecord = True
        Catch ex As Exception
            gf_SaveRecord = False
            gclsError.gf_ErrorHandler(ex, True)
            gf_SaveRecord = False
        End Try


    End Function

    ''' <summary>
    ''' Used only by gf_DeleteRecord. It reads the record's fiscal year and month, and joins
    ''' M_AR_BizSource for the source Code and Description, filtered by company and record code. The
    ''' ByRef arguments change only when a row is found.
    ''' </summary>
    Private Function gf_RetrieveExistingCode(ByRef sFinCode As String, _
                ByRef sFiscalYear As String, ByRef sFiscalMonth As String, _
                ByRef sCode As String, ByRef sDescription As String) As Boolean
        Dim sSQL As String
        Dim dtsTemp As DataSet

        Try
            dtsTemp = New DataSet

            'Retrieve existing code
            sSQL = "SELECT FiscalYear, FiscalMonth, Code, B.Description FROM " & _
                            "Trx_AR_InvestmentTaxAllowance A WITH (NOLOCK) INNER JOIN " & _
                            "M_AR_BizSource B WITH (NOLOCK) ON      A.Fin_AR_BizSource_Code = B.Fin_AR_BizSource_Code WHERE " & _
                            "A.CompanyID = '" & gCompanyID & _
                            "' AND Fin_AR_InvestmentTaxAllowance_Code = '" & Replace(sFinCode, "'", "''") & "'"


            dtsTemp = clsConnection.gf_ExecuteDataset(sSQL)

            With dtsTemp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            sFiscalYear = CStr(.Rows(0)("FiscalYear"))
                            sFiscalMonth = CStr(.Rows(0)("FiscalMonth"))
                            sCode = CStr(.Rows(0)("Code"))
                            sDescription = CStr(.Rows(0)("Description"))
                        End If
                    End With
                End If
            End With
        Catch ex As Exception
            ' Throw keeps the original exception and passes it to gf_DeleteRecord's Catch. That
            ' method then reports it and returns False before anything is deleted.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Loads a saved record's period and business source into the two lookups by calling ReturnID
    ''' with each key column name. It filters on the record code alone, and returns True even when
    ''' no row matches, in which case the lookups are left unchanged.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, _
                ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                ByRef cboBizSource As DrateTix.FMerge_LookUp) As Boolean

        Dim sSQL As String
        Dim dtsTemp As DataSet

        Try
            dtsTemp = New DataSet

            'Retrieve existing code
            sSQL = "SELECT FiscalMonth, Fin_AR_BizSource_Code FROM Trx_AR_InvestmentTaxAllowance WITH (NOLOCK) WHERE Fin_AR_InvestmentTaxAllowance_Code = '" & _
                        Replace(sFinCode, "'", "''") & "'"

            dtsTemp = clsConnection.gf_ExecuteDataset(sSQL)

            With dtsTemp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            cboPeriod.ReturnID( _
                                clsExtended.IsDBStrNull(.Rows(0)("FiscalMonth")), _
                                "FiscalMonth")
                            cboBizSource.ReturnID( _
                                clsExtended.IsDBStrNull(.Rows(0)("Fin_AR_BizSource_Code")), _
                                "Fin_AR_BizSource_Code")
                        End If
                    End With
                End If
            End With
            gf_RetrieveRecord = True
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_RetrieveRecord = False
        End Try
    End Function


    ''' <summary>
    ''' Does the reverse of the overload above: it finds the code of the record for the current
    ''' company and year that has the given period and the business source chosen in the lookup. The
    ''' month is matched as text, the same way as in the duplicate check.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, _
                ByRef sFiscalMonth As String, _
                ByRef cboBizSource As DrateTix.FMerge_LookUp) As Boolean

        Dim sSQL As String
        Dim dtsTemp As DataSet

        Try
            gf_RetrieveRecord = True

            dtsTemp = New DataSet
            ' Resetting to empty means a lookup with no match leaves sFinCode blank. gf_SaveRecord
            ' then inserts a new record instead of updating the one loaded before.
            sFinCode = ""

            'Retrieve existing code
            sSQL = "SELECT Fin_AR_InvestmentTaxAllowance_Code FROM Trx_AR_InvestmentTaxAllowance WITH (NOLOCK) " & _
                        "WHERE CompanyID = '" & gCompanyID & _
                        "' AND FiscalYear = '" & gCurrentYear & _
                        "' AND       FiscalMonth = '" & Replace(sFiscalMonth, "'", "''") & _
                        "' AND Fin_AR_BizSource_Code = '" & Replace(cboBizSource.Text("Fin_AR_BizSource_Code"), "'", "''") & "'"

            dtsTemp = clsConnection.gf_ExecuteDataset(sSQL)

            With dtsTemp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' If several rows match, only the first row's code is returned.
                            sFinCode = CStr(.Rows(0)("Fin_AR_InvestmentTaxAllowance_Code"))
                        End If
                    End With
                End If
            End With


        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_RetrieveRecord = False
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Checks the "MultiTaxIncentive" form permissions for the user's group. blnIsSave set to True
    ''' checks the right to save, and False checks the right to delete. An exception is reported
    ''' without the True flag and the result is False.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean
        Try
            gf_ValidateUserSecurities = True
            If blnIsSave Then
                gf_ValidateUserSecurities = gf_ValidateAllowSaveForm("MultiTaxIncentive", clsData.UserGroupId)
            Else
                gf_ValidateUserSecurities = gf_ValidateAllowDeleteForm("MultiTaxIncentive", clsData.UserGroupId)
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False
        End Try
    End Function

End Class
