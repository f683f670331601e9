' Maintains industrial adjustment allowance deduction records, one per company, fiscal year,
' period and business source, for a form that passes its own controls into each method.
' gf_IntializeForm fills the summary grid and prepares the period and business-source lookups.
' gs_RetrieveRecordIncludeBalBF asks a computation procedure for the figures of the chosen period
' and source, shows them, and then loads the saved remarks. The form is expected to call
' gf_Validate before gf_SaveRecord; saving inserts when the record code is empty and updates
' otherwise, and both saving and deleting write an audit entry before the stored procedure runs.
' Most queries are limited by the global gCompanyID and gCurrentYear.
Imports System.Data
Imports System.Data.SqlClient
Imports DrateTix

''' <summary>
''' Inherits clsData, whose parameterless overrides below are left with empty bodies; the form uses
''' the Overloads versions that take its controls.
''' </summary>
Public Class clsTrxARIndustrialAdjAllowanceDeduct

    Inherits clsData

#Region " Overriden Methods "
    ''' <summary>
    ''' An empty Function body returns the type's default, so these overrides give False, or Nothing
    ''' for the DataSet override.
    ''' </summary>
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

#End Region

    ''' <summary>
    ''' Binds every record of the current company and year to the summary grid, then sets up the
    ''' year, period and business-source controls through clsARExtended.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef dgvSummary As FMerge_DataGridView_Ext, _
                              ByRef txtYear As FMerge_TextBox, _
                              ByRef cboPeriod As FMerge_LookUp, _
                              ByRef lblPeriod As Label, _
                              ByRef cboBizSource As FMerge_LookUp) As Boolean
        Dim dsData As DataSet
        Dim sSql As String
        Try
            ' FiscalMonth is cast to int both to leave out period 99 and to sort numerically. For
            ' example, months '1', '10', '2' come out as 1, 2, 10 rather than in text order.
            ' Doubling apostrophes keeps a value that contains ' inside its string literal.
            sSql = "SELECT Fin_AR_IndustrialAdjAllowance_Deduct_Code, B.Code, B.Description, FiscalMonth " & _
                   "FROM Trx_AR_IndustrialAdjAllowance_Deduct A WITH (NOLOCK) INNER JOIN M_AR_BizSource B WITH (NOLOCK) ON " & _
                   "     A.Fin_AR_BizSource_Code = B.Fin_AR_BizSource_Code " & _
                   "WHERE A.CompanyID = '" & Replace(gCompanyID, "'", "''") & "' AND CAST(FiscalMonth as int)<> '99' AND " & _
                   "      FiscalYear = '" & Replace(gCurrentYear, "'", "''") & "' " & _
                   "ORDER BY CAST(A.FiscalMonth as int)"

            dsData = clsConnection.gf_ExecuteDataset(sSql)

            With dgvSummary.dgvData
                ' Only the first table of the result is bound; the column names used below must
                ' match the SELECT list, or the lookup by name fails and control drops to the
                ' Catch.
                .DataSource = dsData.Tables(0)
                .Refresh()

                ' The record code stays in the grid's data but is hidden, so the form can still
                ' read it from a selected row.
                .Columns("Fin_AR_IndustrialAdjAllowance_Deduct_Code").Visible = False
                .Columns("Code").HeaderText = "Business Source Code"
                .Columns("Code").Width = 120
                .Columns("Description").HeaderText = "Business Source Description"
                .Columns("Description").Width = 220
                .Columns("FiscalMonth").HeaderText = "Period"
                .Columns("FiscalMonth").Width = 85

            End With

            ' Period controls are set up after the grid; the lookups are filled by clsARExtended
            ' from the year box, period combo and label passed in.
            clsARExtended.gs_ARTranxInitializePeriod(txtYear, cboPeriod, lblPeriod)

            clsARExtended.gs_ARTranxInitializeBiz(cboBizSource, True, True)

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function
    ''' <summary>
    ''' Runs the computation procedure for the chosen period and business source, shows its results
    ''' in the nine number boxes, then reads the remarks stored for the same period and source.
    ''' </summary>
    Public Sub gs_RetrieveRecordIncludeBalBF(ByRef cboBizSource As FMerge_LookUp, ByRef sFiscalMonth As String, ByRef txtNetAdjIncome As FMerge_NumberBox, ByRef txtBalanceBF As FMerge_NumberBox, ByRef txtHistoricalAdjustment As FMerge_NumberBox, ByRef txtCurrent As FMerge_NumberBox, ByRef txtCurrentAmtForfeited As FMerge_NumberBox, ByRef txtUtilised As FMerge_NumberBox, ByRef txtBFCurrent As FMerge_NumberBox, ByRef txtBFAmtForfeited As FMerge_NumberBox, ByRef txtBFUtilised As FMerge_NumberBox, ByRef txtRemarks As FMerge_TextBox)
        Dim dsTrx As DataSet
        Dim paraCompany As SqlParameter
        Dim paraNetAdjIncome As SqlParameter
        Dim paraCapitalAllowance As SqlParameter
        Dim paraIBAUtilised As SqlParameter
        Dim paraIAAUtilised As SqlParameter
        Dim paraStatIncome As SqlParameter
        Dim paraBalanceBF As SqlParameter
        Dim paraHistoricalAdjustment As SqlParameter
        Dim paraCbfCurrent As SqlParameter
        Dim paraCbfAmountForfeithed As SqlParameter
        Dim paraCbfUtilised As SqlParameter
        Dim paraCurrAllowanceAdjusted As SqlParameter
        Dim paraCurrAllowance As SqlParameter
        Dim paraAmtForfeitedAdjusted As SqlParameter
        Dim paraUtilised As SqlParameter
        Dim paraYear As SqlParameter
        Dim paraBizSource As SqlParameter
        Dim paraPeriod As SqlParameter
        Dim sFinproc As String
        Dim sSqlScript As String

        Try
            dsTrx = New DataSet
            ' The procedure takes four inputs (company, year, period, business source) and returns
            ' fourteen Float outputs, all passed in one call below.
            sFinproc = "Finproc_Trx_AR_IndustrialAdjAllowance_Deduct_Computation"

            paraCompany = New SqlParameter("@sCompanyID", SqlDbType.NVarChar, 20)
            paraYear = New SqlParameter("@sYear", SqlDbType.NVarChar, 20)
            paraPeriod = New SqlParameter("@sPeriod", SqlDbType.NVarChar, 20)
            ' The business-source key is read from the lookup's Fin_AR_BizSource_Code column, not
            ' from its displayed text.
            paraBizSource = New SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.Int)

            paraNetAdjIncome = New SqlParameter("@nNetAdjIncome", SqlDbType.Float)
            paraCapitalAllowance = New SqlParameter("@nCapitalAllowance", SqlDbType.Float)

            paraIBAUtilised = New SqlParameter("@nIBAUtilised", SqlDbType.Float)
            paraIAAUtilised = New SqlParameter("@nIAAUtilised", SqlDbType.Float)

            paraStatIncome = New SqlParameter("@nStatutoryIncome", SqlDbType.Float)

            paraBalanceBF = New SqlParameter("@nBalanceBF ", SqlDbType.Float)
            paraHistoricalAdjustment = New SqlParameter("@cbfHistoricalAdjustment", SqlDbType.Float)
            paraCbfCurrent = New SqlParameter("@cbfCurrentYear", SqlDbType.Float)
            paraCbfAmountForfeithed = New SqlParameter("@cbfAmountForfeithed", SqlDbType.Float)
            paraCbfUtilised = New SqlParameter("@cbfUtilised ", SqlDbType.Float)

            paraCurrAllowanceAdjusted = New SqlParameter("@HistoricalAdjustment", SqlDbType.Float)
            paraCurrAllowance = New SqlParameter("@CurrentYear", SqlDbType.Float)
            paraAmtForfeitedAdjusted = New SqlParameter("@AmountForfeithed", SqlDbType.Float)
            paraUtilised = New SqlParameter("@Utilised ", SqlDbType.Float)

            paraCompany.Value = gCompanyID
            paraYear.Value = gCurrentYear
            paraPeriod.Value = sFiscalMonth
            paraBizSource.Value = cboBizSource.Text("Fin_AR_BizSource_Code")

            ' Each output must be marked Output before the call, or its Value would not be filled
            ' by the procedure and the boxes below would show the input value instead.
            paraNetAdjIncome.Direction = ParameterDirection.Output
            paraCapitalAllowance.Direction = ParameterDirection.Output

            paraIBAUtilised.Direction = ParameterDirection.Output
            paraIAAUtilised.Direction = ParameterDirection.Output

            paraStatIncome.Direction = ParameterDirection.Output

            paraBalanceBF.Direction = ParameterDirection.Output

            paraHistoricalAdjustment.Direction = ParameterDirection.Output
            paraCbfCurrent.Direction = ParameterDirection.Output
            paraCbfAmountForfeithed.Direction = ParameterDirection.Output
            paraCbfUtilised.Direction = ParameterDirection.Output

            paraCurrAllowanceAdjusted.Direction = ParameterDirection.Output
            paraCurrAllowance.Direction = ParameterDirection.Output
            paraAmtForfeitedAdjusted.Direction = ParameterDirection.Output
            paraUtilised.Direction = ParameterDirection.Output

            ' Parameters are passed in the same order they are declared; the call is synchronous,
            ' so the output values are ready on the next line.
            clsConnection.gf_ExecuteStoredProcedure(4, sFinproc, paraCompany, paraYear, paraPeriod, paraBizSource, _
                                                        paraNetAdjIncome, paraCapitalAllowance, paraIBAUtilised, paraIAAUtilised, _
                                                        paraStatIncome, paraBalanceBF, paraHistoricalAdjustment, paraCbfCurrent, paraCbfAmountForfeithed, paraCbfUtilised, _
                                                        paraCurrAllowanceAdjusted, paraCurrAllowance, paraAmtForfeitedAdjusted, paraUtilised)

            ' Every output goes through clsExtended.IsDBNumberNull before FormatNumber, so a NULL
            ' from the procedure does not reach the formatter directly.
            txtNetAdjIncome.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(paraNetAdjIncome.Value), False)
            txtBalanceBF.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(paraBalanceBF.Value), False)

            ' The current-year boxes use the outputs without the cbf prefix
            ' (@HistoricalAdjustment, @CurrentYear, @AmountForfeithed, @Utilised); the
            ' brought-forward boxes further down use the cbf-prefixed ones.
            txtHistoricalAdjustment.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(paraCurrAllowanceAdjusted.Value), False)
            txtCurrent.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(paraCurrAllowance.Value), False)
            txtCurrentAmtForfeited.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(paraAmtForfeitedAdjusted.Value), False)

            txtUtilised.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(paraUtilised.Value), False)

            txtBFCurrent.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(paraCbfCurrent.Value), False)
            txtBFAmtForfeited.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(paraCbfAmountForfeithed.Value), False)
            txtBFUtilised.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(paraCbfUtilised.Value), False)

            ' The month is compared after casting to int, so a stored '03' matches a passed '3'.
            sSqlScript = "SELECT Description FROM Trx_AR_IndustrialAdjAllowance_Deduct WITH (NOLOCK) WHERE CompanyID ='" & Replace(gCompanyID, "'", "''") & "' AND FiscalYear ='" & Replace(gCurrentYear, "'", "''") & "' AND " & _
                         "      CAST(FiscalMonth as int)='" & Replace(sFiscalMonth, "'", "''") & "' AND " & _
                         "      Fin_AR_BizSource_Code = '" & Replace(cboBizSource.Text("Fin_AR_BizSource_Code"), "'", "''") & "'"
            dsTrx = clsConnection.gf_ExecuteDataset(sSqlScript)
            With dsTrx
                ' With no saved record the remarks box is emptied, so text from the previously
                ' chosen period does not remain on screen.
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            txtRemarks.Text = clsExtended.IsDBStrNull(.Rows(0)("Description"))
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
    ''' Checks run in a fixed order and the first failure ends the method with False; True is
    ''' returned only if the AR profile exists, a period is chosen where needed, the business source
    ''' is valid and no other record holds the same year, period and source.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef ErrorProvider As ErrorProvider, ByRef sFinCode As String, ByRef cboPeriod As FMerge_LookUp, ByRef cboBizSource As FMerge_LookUp) As Boolean
        Dim sSql As String
        Dim dsTrx As DataSet
        Try
            gf_Validate = True
            ' Clears icons left over from an earlier attempt, so only errors from this pass are
            ' shown.
            ErrorProvider.Clear()

            dsTrx = New DataSet

            If Not clsExtended.gf_DetermineIsARProfileExists() Then
                gclsError.gf_ErrorHandler("NoARProfile", MessageBoxButtons.OK, MessageBoxIcon.Error, True)
                gf_Validate = False
                Exit Function
            End If

            ' A period is required only when the transaction year type is not "YEAR"; in YEAR mode
            ' the period combo may stay empty.
            If Not gTransactionYearType = "YEAR" Then
                If cboPeriod.Text.Trim = "" Then
                    ErrorProvider.SetError(cboPeriod, clsError.resourcesError.GetString("InvARPeriod"))
                    gf_Validate = False
                    Exit Function
                End If
            End If

            ' The business-source check is delegated to clsARExtended, which is also given the
            ' ErrorProvider to set its own message.
            If Not clsARExtended.gf_ARTranxValidatedBiz(ErrorProvider, cboBizSource) Then
                gf_Validate = False
                Exit Function
            End If


            ' Unlike the remarks query, FiscalMonth is compared here as text, so the lookup's
            ' FiscalMonth value must match the stored string exactly.
            sSql = "SELECT * FROM Trx_AR_IndustrialAdjAllowance_Deduct WITH (NOLOCK) WHERE CompanyID = '" & Replace(gCompanyID, "'", "''") & "' AND FiscalYear = '" & Replace(gCurrentYear, "'", "''") & "' AND " & _
                "      FiscalMonth = '" & Replace(cboPeriod.Text("FiscalMonth"), "'", "''") & "' AND " & _
                "      Fin_AR_BizSource_Code = '" & Replace(cboBizSource.Text("Fin_AR_BizSource_Code"), "'", "''") & "'"

            ' When an existing record is being edited its own code is excluded. For example,
            ' re-saving record 15 for period 3 finds only record 15, which is filtered out, so no
            ' duplicate is reported.
            If sFinCode <> "" Then
                sSql &= " AND Fin_AR_IndustrialAdjAllowance_Deduct_Code <> '" & Replace(sFinCode, "'", "''") & "'"
            End If
            dsTrx = clsConnection.gf_ExecuteDataset(sSql)

            With dsTrx
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then

                            ' The period combo is flagged only when periods are in use; the
                            ' business-source combo is flagged in every duplicate case.
                            If gTransactionYearType <> "YEAR" Then
                                ErrorProvider.SetError(cboPeriod, clsError.resourcesError.GetString("InvalidDuplicateRecords"))
                            End If

                            ErrorProvider.SetError(cboBizSource, clsError.resourcesError.GetString("InvalidDuplicateRecords"))

                            gf_Validate = False
                            Exit Function
                        End If
                    End With
                End If
            End With
        Catch ex As Exception
            ' Any exception in validation counts as a failed check, so the caller does not go on
            ' to save.
            gclsError.gf_ErrorHandler(ex, False)
            gf_Validate = False
        End Try
    End Function

    ''' <summary>
    ''' Writes an audit entry for the record and then calls the delete procedure; an empty code
    ''' returns the default False without touching the database.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef sFinCode As String, _
                                          ByRef sFormName As String) As Boolean
        Dim paraFinCode As SqlParameter
        Dim sFinproc As String

        Dim sFiscalYear As String
        Dim sFiscalMonth As String
        Dim sCode As String
        Dim sDescription As String

        Try
            ' The outputs start empty so that, if the record is not found, the audit entry gets
            ' empty year, month and source values.
            sFiscalYear = ""
            sFiscalMonth = ""
            sCode = ""
            sDescription = ""

            If sFinCode = "" Then
                Exit Function
            End If

            sFinproc = "Finproc_Trx_AR_IndustrialAdjAllowance_DeductDelete"

            ' sFinCode is a string assigned to an Int parameter; it is converted when the command
            ' runs, and a non-numeric code fails there and ends in the Catch.
            paraFinCode = New SqlParameter("@Fin_AR_IndustrialAdjAllowance_Deduct_Code", SqlDbType.Int)
            paraFinCode.Value = sFinCode

            ' gf_RetrieveExistingCode rethrows its errors, so a failed lookup lands in this
            ' method's Catch and returns False before anything is deleted.
            gf_RetrieveExistingCode(sFinCode, sFiscalYear, sFiscalMonth, sCode, sDescription)

            ' A failed audit entry stops the delete, so no deletion goes unrecorded.
            If Not clsExtended.gf_AuditTrialInsert(sFormName, "", "", "", "", "", sCode, sDescription, "", "", sFiscalYear, sFiscalMonth, "", "Delete", False) Then
                gf_DeleteRecord = False : Exit Function
            End If

            clsConnection.gf_ExecuteStoredProcedure(4, sFinproc, paraFinCode)
            gf_DeleteRecord = True
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_DeleteRecord = False
        End Try

    End Function


    ''' <summary>
    ''' Inserts a new record when sFinCode is empty and otherwise updates the record with that code,
    ''' after writing an audit entry.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef sFinCode As String, _
                            ByRef cboPeriod As FMerge_LookUp, _
                            ByRef cboBizSource As FMerge_LookUp, _
                            ByRef txtHistoricalAdjustment As FMerge_NumberBox, _
                            ByRef txtCurrent As FMerge_NumberBox, _
                            ByRef txtCurrentAmtForfeited As FMerge_NumberBox, _
                            ByRef txtUtilised As FMerge_NumberBox, _
                            ByRef txtRemarks As FMerge_TextBox, _
                            ByRef sFormName As String) As Boolean
        '-----------------------------------------------
        ' Purpose: Save Tax Incentives record
        ' Returns: Boolean
        ' Params: sFinCode - Fin Code
        '         cboPeriod - Period
        '         cboBizSource - Business Source
        '-----------------------------------------------
        Dim sAction As String
        Dim paraCompany As SqlParameter
        Dim paraYear As SqlParameter
        Dim paraPeriod As SqlParameter
        Dim paraBizSource As SqlParameter
        Dim paraCurrAllowanceAdjusted As SqlParameter
        Dim paraCurrAllowance As SqlParameter
        Dim paraAmtForfeitedAdjusted As SqlParameter
        Dim paraUtilised As SqlParameter
        Dim paraDescription As SqlParameter
        Dim paraFinCode As SqlParameter
        Dim sFinproc As String


        Try
            sAction = ""

            'Common parameters
            paraCompany = New SqlParameter("@CompanyID", SqlDbType.Int)
            paraYear = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            paraPeriod = New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            paraBizSource = New SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.Int)
            ' Decimal(22, 7) holds up to 15 digits before the point and 7 after, e.g.
            ' 123456789012345.1234567.
            paraCurrAllowanceAdjusted = New SqlParameter("@HistoricalAdjustment", SqlDbType.Decimal) With {.Precision = 22, .Scale = 7}
            paraCurrAllowance = New SqlParameter("@CurrentYear", SqlDbType.Decimal) With {.Precision = 22, .Scale = 7}
            paraAmtForfeitedAdjusted = New SqlParameter("@AmountForfeithed", SqlDbType.Decimal) With {.Precision = 22, .Scale = 7}
            paraUtilised = New SqlParameter("@Utilised", SqlDbType.Decimal) With {.Precision = 22, .Scale = 7}
            paraDescription = New SqlParameter("@Description", SqlDbType.NVarChar, 100)
            paraFinCode = New SqlParameter("@Fin_AR_Trx_ReturnCode", SqlDbType.Int)

            ' Insert and update use different procedures: insert returns the new key through
            ' @Fin_AR_Trx_ReturnCode as an output, while update replaces that parameter with an
            ' input named @Fin_AR_IndustrialAdjAllowance_Deduct_Code.
            If sFinCode = "" Then
                sFinproc = "Finproc_Trx_AR_IndustrialAdjAllowance_DeductInsert"
                paraFinCode.Direction = ParameterDirection.Output
                paraFinCode.Value = ""
                paraFinCode.Value = 0
                sAction = "Insert"
            Else
                sFinproc = "Finproc_Trx_AR_IndustrialAdjAllowance_DeductUpdate"
                paraFinCode = New SqlParameter("@Fin_AR_IndustrialAdjAllowance_Deduct_Code", SqlDbType.Int)
                paraFinCode.Value = sFinCode
                sAction = "Update"
            End If

            paraCompany.Value = gCompanyID
            paraYear.Value = gCurrentYear
            ' Period and business source come from named columns of the lookups, which must
            ' already hold a selection; gf_Validate checks this beforehand.
            paraPeriod.Value = cboPeriod.Text("FiscalMonth")
            paraBizSource.Value = cboBizSource.Text("Fin_AR_BizSource_Code")
            ' The number-box texts go through clsExtended.IsDBNumberNull before reaching the
            ' Decimal parameters.
            paraCurrAllowanceAdjusted.Value = clsExtended.IsDBNumberNull(txtHistoricalAdjustment.Text)
            paraCurrAllowance.Value = clsExtended.IsDBNumberNull(txtCurrent.Text)
            paraAmtForfeitedAdjusted.Value = clsExtended.IsDBNumberNull(txtCurrentAmtForfeited.Text)
            paraUtilised.Value = clsExtended.IsDBNumberNull(txtUtilised.Text)
            paraDescription.Value = clsExtended.IsDBStrNull(txtRemarks.Text)

            ' The audit entry records the source's Code column and displayed text, the current
            ' year and the period with the action Insert or Update; if it fails, the procedure is
            ' never called.
            If Not clsExtended.gf_AuditTrialInsert(sFormName, "", "", "", "", "", cboBizSource.Text("Code"), cboBizSource.Text, "", "", gCurrentYear, paraPeriod.Value, "", sAction, False) Then
                gf_SaveRecord = False : Exit Function
            End If

            'Call SP
            clsConnection.gf_ExecuteStoredProcedure(4, sFinproc, paraCompany, paraYear, paraPeriod, paraBizSource, paraCurrAllowanceAdjusted, _
                                                    paraCurrAllowance, paraAmtForfeitedAdjusted, paraUtilised, paraDescription, paraFinCode)

            gf_SaveRecord = True

        Catch ex As Exception
            gf_SaveRecord = False
            gclsError.gf_ErrorHandler(ex, True)
            gf_SaveRecord = False
        End Try

    End Function

    ''' <summary>
    ''' Fills its ByRef arguments from the first matching row, with the description taken from
    ''' M_AR_BizSource rather than the record's remarks; with no row they keep whatever the caller
    ''' passed.
    ''' </summary>
    Private Function gf_RetrieveExistingCode(ByRef sFinCode As String, _
                                         ByRef sFiscalYear As String, _
                                         ByRef sFiscalMonth As String, _
                                         ByRef sCode As String, _
                                         ByRef sDescription As String) As Boolean
        Dim sSql As String
        Dim dsFin As DataSet

        Try
            dsFin = New DataSet

            sSql = "SELECT FiscalYear, FiscalMonth, Code, B.Description " & _
                    "FROM Trx_AR_IndustrialAdjAllowance_Deduct A WITH (NOLOCK) INNER JOIN M_AR_BizSource B WITH (NOLOCK) ON " & _
                    "     A.Fin_AR_BizSource_Code = B.Fin_AR_BizSource_Code " & _
                    "WHERE A.CompanyID = '" & Replace(gCompanyID, "'", "''") & "' AND Fin_AR_IndustrialAdjAllowance_Deduct_Code = '" & Replace(sFinCode, "'", "''") & "'"

            dsFin = clsConnection.gf_ExecuteDataset(sSql)

            With dsFin
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' Values are converted to String on assignment, so a NULL column would
                            ' throw here, and Throw below passes it on to the caller's handler.
                            sFiscalYear = .Rows(0).Item("FiscalYear")
                            sFiscalMonth = .Rows(0).Item("FiscalMonth")
                            sCode = .Rows(0).Item("Code")
                            sDescription = .Rows(0).Item("Description")
                        End If
                    End With
                End If
            End With


        Catch ex As Exception
            ' Rethrows without handling, so gf_DeleteRecord's Catch reports the error and returns
            ' False.
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Loads a record by its code and sets the period and business-source lookups to its values
    ''' through ReturnID with the key column name.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, _
                                               ByRef cboPeriod As FMerge_LookUp, _
                                               ByRef cboBizSource As FMerge_LookUp) As Boolean
        Dim sSql As String
        Dim dsFin As DataSet


        Try
            dsFin = New DataSet

            ' This query filters only by record code, not by company or year.
            sSql = "SELECT FiscalMonth, Fin_AR_BizSource_Code " & _
                    "FROM Trx_AR_IndustrialAdjAllowance_Deduct WITH (NOLOCK) " & _
                    "WHERE Fin_AR_IndustrialAdjAllowance_Deduct_Code = '" & Replace(sFinCode, "'", "''") & "'"

            dsFin = clsConnection.gf_ExecuteDataset(sSql)

            With dsFin
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            cboPeriod.ReturnID(clsExtended.IsDBStrNull(.Rows(0).Item("FiscalMonth")), "FiscalMonth")
                            cboBizSource.ReturnID(clsExtended.IsDBStrNull(.Rows(0).Item("Fin_AR_BizSource_Code")), "Fin_AR_BizSource_Code")

                        End If
                    End With
                End If
            End With
            ' True is returned even when no row matches; the lookups then keep their current
            ' selection.
            gf_RetrieveRecord = True


        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_RetrieveRecord = False
        End Try
    End Function
    ''' <summary>
    ''' Finds the code of the record for the current company and year, the given month and the
    ''' chosen business source, returning it in sFinCode.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, _
                                      ByRef sFiscalMonth As String, _
                                      ByRef cboBizSource As FMerge_LookUp) As Boolean

        Dim sSql As String
        Dim dsTrx As DataSet
        Try
            gf_RetrieveRecord = True
            dsTrx = New DataSet

            ' sFinCode is reset first, so it comes back empty when no record exists, which
            ' gf_SaveRecord treats as a new record to insert. For example, period 3 with a source
            ' that has no row gives "".
            sFinCode = ""
            sSql = "SELECT Fin_AR_IndustrialAdjAllowance_Deduct_Code FROM Trx_AR_IndustrialAdjAllowance_Deduct WITH (NOLOCK) WHERE CompanyID = '" & Replace(gCompanyID, "'", "''") & "' AND FiscalYear = '" & Replace(gCurrentYear, "'", "''") & "' AND " & _
                "      FiscalMonth = '" & Replace(sFiscalMonth, "'", "''") & "' AND Fin_AR_BizSource_Code = '" & Replace(cboBizSource.Text("Fin_AR_BizSource_Code"), "'", "''") & "'"

            dsTrx = clsConnection.gf_ExecuteDataset(sSql)

            With dsTrx
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' Only the first row is used; gf_Validate keeps year, period and
                            ' source unique, so at most one row is expected.
                            sFinCode = .Rows(0)("Fin_AR_IndustrialAdjAllowance_Deduct_Code")
                        End If
                    End With
                End If
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_RetrieveRecord = False
        End Try

    End Function
    ''' <summary>
    ''' Checks the user group's permission on the "MultiTaxIncentive" form: save rights when
    ''' blnIsSave is True (the default), delete rights when it is False.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(Optional ByRef blnIsSave As Boolean = True) As Boolean
        Try
            gf_ValidateUserSecurities = True

            If blnIsSave Then
                gf_ValidateUserSecurities = gf_ValidateAllowSaveForm("MultiTaxIncentive", UserGroupId)
            Else
                gf_ValidateUserSecurities = gf_ValidateAllowDeleteForm("MultiTaxIncentive", UserGroupId)
            End If
        Catch ex As Exception
            ' An error while checking permission is reported and treated as permission refused.
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False
        End Try
    End Function

End Class
