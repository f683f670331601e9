' Handles one form's rows in Trx_AR_NonDeductableExpensesTD: the summary grid, the balance brought
' forward, validation, save, delete, loading a single record and permission checks. Each row has
' the key Fin_AR_NonDeductExpTD_Code and is identified by company, fiscal year, fiscal month,
' account code, business source, location and department. The methods read these from lookup
' controls by column name and scope them with the globals gCompanyID, gCurrentYear and
' gTransactionYearType. Reads build SQL text with values passed through lf_QuoteValue, while
' insert, update and delete call stored procedures with typed parameters. Save and delete write an
' audit-trail entry first and stop if it fails.
Imports System.Data.SqlClient

''' <summary>
''' The base-class overrides return nothing useful. The overloads below do the work and take the
''' form's controls ByRef, so they can fill the controls directly.
''' </summary>
Public Class clsTrxARNonDeductExpensesTD
    Inherits clsData

    Public Overrides Function gf_DeleteRecord() As Boolean

    End Function

    Public Overrides Function gf_IntializeForm() As Boolean

    End Function

    Public Overrides Function gf_RetrieveRecord() As System.Data.DataSet
        Return Nothing
    End Function

    Public Overrides Function gf_SaveRecord() As Boolean

    End Function

    Public Overrides Function gf_Validate() As Boolean

    End Function

    ''' <summary>
    ''' Binds the summary grid for the current company and year, then sets up the period, business
    ''' source, location, department and account lookups. The Boolean result is not set anywhere in
    ''' this method.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef dgvSummary As DrateTix.FMerge_DataGridView_Ext, _
                                     ByRef txtYear As DrateTix.FMerge_TextBox, _
                                     ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                     ByRef lblPeriod As Windows.Forms.Label, _
                                     ByRef cboItem As DrateTix.FMerge_LookUp, _
                                     ByRef cboBizSource As DrateTix.FMerge_LookUp, _
                                     ByRef cboLocation As DrateTix.FMerge_LookUp, _
                                     ByRef cboDepartment As DrateTix.FMerge_LookUp) As Boolean
        Try
            Dim dsData As DataSet
            Dim strSQLStatement As String

            ' The inner joins drop any row whose account, business source, location or department
            ' code has no master row. FiscalMonth is cast to int in the filter and the sort
            ' because it is text: as text, "10" would sort before "2". Period-99 rows are left out
            ' of the grid.
            strSQLStatement = "SELECT Fin_AR_NonDeductExpTD_Code, B.Code, B.Description, C.Description AS BizSource, D.Description AS Location," _
                            & "        E.Description AS Department, FiscalMonth" _
                            & " FROM Trx_AR_NonDeductableExpensesTD A WITH (NOLOCK)" _
                            & " INNER JOIN M_AR_AccCode B WITH (NOLOCK)" _
                            & " ON      A.Fin_AR_AccCode = B.Fin_AR_AccCode" _
                            & "      INNER JOIN M_AR_BizSource C WITH (NOLOCK)" _
                            & " ON A.Fin_AR_BizSource_Code = C.Fin_AR_BizSource_Code" _
                            & "      INNER JOIN M_AR_Location D WITH (NOLOCK)" _
                            & " ON A.Fin_AR_Location_Code = D.Fin_AR_Location_Code" _
                            & "      INNER JOIN M_AR_Department E WITH (NOLOCK)" _
                            & " ON A.Fin_AR_Department_Code = E.Fin_AR_Department_Code" _
                            & " WHERE A.CompanyID = '" & lf_QuoteValue(gCompanyID) & "' AND FiscalYear = '" & lf_QuoteValue(gCurrentYear) _
                            & "' AND CAST(FiscalMonth AS int) <> 99 ORDER BY CAST(FiscalMonth AS int), B.Code"
            dsData = clsConnection.gf_ExecuteDataset(strSQLStatement)
            With dgvSummary.dgvData
                ' Binding the DataTable creates one grid column per selected column. The column
                ' lookups below depend on that.
                .DataSource = dsData.Tables(0)
                .Refresh()

                ' The key column is hidden, not dropped, so the form can still read a selected
                ' row's Fin_AR_NonDeductExpTD_Code.
                .Columns("Fin_AR_NonDeductExpTD_Code").Visible = False

                ' These column names must match the SELECT aliases exactly. A renamed alias makes
                ' Columns(...) return Nothing, and the following property set throws into the
                ' Catch.
                .Columns("Code").HeaderText = "Item Code"
                .Columns("Code").Width = 100

                .Columns("Description").HeaderText = "Item Description"
                .Columns("Description").Width = 300

                .Columns("BizSource").HeaderText = "Business Source"
                .Columns("BizSource").Width = 120

                .Columns("Location").HeaderText = "Location"
                .Columns("Location").Width = 120

                .Columns("Department").HeaderText = "Department"
                .Columns("Department").Width = 120

                .Columns("FiscalMonth").HeaderText = "Period"
                .Columns("FiscalMonth").Width = 85
            End With

            'Initialize AR Acc Code
            gs_ARTranxInitializePeriod(txtYear, cboPeriod, lblPeriod)
            ' These lookup initializations run only after the grid setup succeeds. An exception
            ' while binding or formatting the grid jumps to the Catch and leaves every lookup
            ' uninitialized.
            gs_ARTranxInitializeBizLocDepart(cboBizSource, cboLocation, cboDepartment, True, True)
            gs_ARTranxInitializeARAcc(cboItem, "NonDeductExpensesTD")

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Fills txtBalanceBF with the ClosingBalance of the record just before the given period, for
    ''' the same account, business source, location and department. If no such record exists, the
    ''' box shows zero.
    ''' </summary>
    Public Sub gs_RetrieveBalBF(ByRef cboItem As DrateTix.FMerge_LookUp, _
                                ByRef cboBizSource As DrateTix.FMerge_LookUp, _
                                ByRef cboLocation As DrateTix.FMerge_LookUp, _
                                ByRef cboDepartment As DrateTix.FMerge_LookUp, _
                                ByRef sFiscalMonth As String, _
                                ByRef txtBalanceBF As DrateTix.FMerge_NumberBox)
        Try
            Dim dsData As DataSet
            ' A Double starts at 0, so when the query finds no row the formatted balance is 0.
            Dim dBalBF As Double
            Dim strSQLStatement, strPreviousYear, strSQL As String
            dsData = New DataSet
            Dim strPreviousMonth As String = ""

            ' The previous financial year is used for yearly transactions and for month 1, where
            ' no earlier month exists in the current year.
            strPreviousYear = retrievePreviousFinancialYear()

            ' This base filter matches the combination only. The year and month conditions are
            ' appended below depending on gTransactionYearType.
            strSQLStatement = "SELECT ClosingBalance FROM Trx_AR_NonDeductableExpensesTD WITH (NOLOCK)" _
                                & " WHERE CompanyID = '" & lf_QuoteValue(gCompanyID) & "' AND Fin_AR_AccCode = '" & lf_QuoteValue(cboItem.Text("Fin_AR_AccCode")) & "'" _
                                & " AND       Fin_AR_BizSource_Code = '" & lf_QuoteValue(cboBizSource.Text("Fin_AR_BizSource_Code")) & "'" _
                                & " AND       Fin_AR_Location_Code = '" & lf_QuoteValue(cboLocation.Text("Fin_AR_Location_Code")) & "'" _
                                & " AND       Fin_AR_Department_Code = '" & lf_QuoteValue(cboDepartment.Text("Fin_AR_Department_Code")) & "'"

            ' With yearly transactions the brought-forward value always comes from the previous
            ' year's period-99 row, whatever sFiscalMonth holds.
            If gTransactionYearType = "YEAR" Then
                strSQL = strSQLStatement & " AND FiscalYear = '" & lf_QuoteValue(strPreviousYear) & "' AND CAST(FiscalMonth AS INT) = '99'"

            Else
                ' Month 1 has no earlier month in the current year, so it also reads the previous
                ' year's period-99 row.
                If sFiscalMonth = "1" Then
                    strSQL = strSQLStatement & " AND FiscalYear = '" & lf_QuoteValue(strPreviousYear) & "' AND CAST(FiscalMonth AS INT) = '99'"
                Else
                    ' The result is numeric minus one, stored back as text. For example,
                    ' sFiscalMonth "5" gives 4, so the query asks for FiscalMonth 4 of
                    ' gCurrentYear.
                    strPreviousMonth = IsDBNumberNothing(sFiscalMonth) - 1
                    strSQL = strSQLStatement & " AND FiscalYear = '" & lf_QuoteValue(gCurrentYear) & "' AND CAST(FiscalMonth AS INT) = '" & lf_QuoteValue(strPreviousMonth) & "'"
                End If
            End If

            dsData = clsConnection.gf_ExecuteDataset(strSQL)
            With dsData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' Only the first row is used. The combination plus year and month is
                            ' expected to match at most one row, which gf_Validate enforces for
                            ' saves.
                            dBalBF = IsDBNumberNull(.Rows(0)("ClosingBalance"))
                        End If
                    End With
                End If
            End With

            ' FormatNumber is given False as its digits-after-decimal argument. Any fraction is
            ' therefore rounded away in the displayed text.
            txtBalanceBF.Text = FormatNumber(dBalBF, False)

        Catch ex As Exception
            ' On failure the box is blanked rather than left at 0, so an error is not confused
            ' with a real zero balance.
            txtBalanceBF.Text = ""
            gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only if the AR profile exists and the required fields are filled. No other
    ''' record may already hold the same company, year, period, item, business source, location and
    ''' department. Checks run in that order, and each failing check sets an ErrorProvider message
    ''' and returns at once, so only the first problem is shown.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef ErrorProvider As Windows.Forms.ErrorProvider, _
                                ByRef sFinCode As String, _
                                ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                ByRef cboItem As DrateTix.FMerge_LookUp, _
                                ByRef cboBizSource As DrateTix.FMerge_LookUp, _
                                ByRef cboLocation As DrateTix.FMerge_LookUp, _
                                ByRef cboDepartment As DrateTix.FMerge_LookUp) As Boolean

        Try
            Dim dsData As DataSet
            Dim strSQLStatement As String

            gf_Validate = True
            ' Clearing first removes markers left by an earlier validation, so only this run's
            ' errors show.
            ErrorProvider.Clear()

            dsData = New DataSet

            ' A missing AR profile is reported through the error handler as a message box, not on
            ' a control.
            If gf_DetermineIsARProfileExists() = False Then
                gclsError.gf_ErrorHandler("NoARProfile", MessageBoxButtons.OK, MessageBoxIcon.Error, True)
                gf_Validate = False
                Exit Function
            End If

            ' A period is required only for non-yearly transactions; in yearly mode the period
            ' lookup is not checked here.
            If gTransactionYearType <> "YEAR" Then
                If cboPeriod.Text.Trim = "" Then
                    ErrorProvider.SetError(cboPeriod, clsError.resourcesError.GetString("InvARPeriod"))
                    gf_Validate = False
                    Exit Function
                End If
            End If

            If cboItem.Text.Trim = "" Then
                ErrorProvider.SetError(cboItem, clsError.resourcesError.GetString("InvalidIncomeExpenditureItem"))
                gf_Validate = False
                Exit Function
            End If

            ' gf_ARTranxValidatedBizLocDepart sets its own ErrorProvider messages, so this method
            ' only passes on its False.
            If gf_ARTranxValidatedBizLocDepart(ErrorProvider, cboBizSource, cboLocation, cboDepartment) = False Then
                gf_Validate = False
                Exit Function
            End If

            ' The duplicate search uses the same seven identifying values that gf_SaveRecord sends
            ' to the stored procedures.
            strSQLStatement = "SELECT * FROM Trx_AR_NonDeductableExpensesTD WITH (NOLOCK)" _
                            & " WHERE CompanyID = '" & lf_QuoteValue(gCompanyID) & "' AND FiscalYear = '" & lf_QuoteValue(gCurrentYear) _
                            & "' AND       FiscalMonth = '" & lf_QuoteValue(cboPeriod.Text("FiscalMonth")) & "'" _
                            & " AND       Fin_AR_AccCode = '" & lf_QuoteValue(cboItem.Text("Fin_AR_AccCode")) & "'" _
                            & " AND       Fin_AR_BizSource_Code = '" & lf_QuoteValue(cboBizSource.Text("Fin_AR_BizSource_Code")) & "'" _
                            & " AND       Fin_AR_Location_Code = '" & lf_QuoteValue(cboLocation.Text("Fin_AR_Location_Code")) & "'" _
                            & " AND       Fin_AR_Department_Code = '" & lf_QuoteValue(cboDepartment.Text("Fin_AR_Department_Code")) & "'"

            ' When editing an existing record, its own key is excluded. Without this, saving an
            ' unchanged record would find itself and be flagged as a duplicate.
            If sFinCode <> "" Then
                strSQLStatement = strSQLStatement + " AND Fin_AR_NonDeductExpTD_Code <> '" & lf_QuoteValue(sFinCode) & "'"
            End If

            dsData = clsConnection.gf_ExecuteDataset(strSQLStatement)
            With dsData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' This single-line If, continued onto the next line, covers only the
                            ' period marker. The item, business source, location and department
                            ' markers below are set on any duplicate.
                            If gTransactionYearType <> "YEAR" Then _
                            ErrorProvider.SetError(cboPeriod, clsError.resourcesError.GetString("InvalidDuplicateRecords"))
                            ErrorProvider.SetError(cboItem, clsError.resourcesError.GetString("InvalidDuplicateRecords"))
                            ErrorProvider.SetError(cboBizSource, clsError.resourcesError.GetString("InvalidDuplicateRecords"))
                            ErrorProvider.SetError(cboLocation, clsError.resourcesError.GetString("InvalidDuplicateRecords"))
                            ErrorProvider.SetError(cboDepartment, clsError.resourcesError.GetString("InvalidDuplicateRecords"))
                            gf_Validate = False
                            Exit Function
                        End If
                    End With
                End If
            End With
        Catch ex As Exception
            ' Errors are logged with False here, unlike delete and save, and validation fails so
            ' the caller does not go on to save.
            gclsError.gf_ErrorHandler(ex, False)
            gf_Validate = False
        End Try
    End Function

    ''' <summary>
    ''' Deletes the record with the given key through a stored procedure after writing a "Delete"
    ''' audit entry. An empty key returns at once with the default False.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef sFinCode As String, ByRef sFormName As String) As Boolean
        Dim cmdDelete As SqlParameter
        Dim strOldYear, strOldPeriod, strOldCode, strOldDescription As String
        Dim strOldBizSource, strOldLocation, strOldDepartment As String
        Dim strSPName As String

        Try

            strOldYear = "" : strOldPeriod = "" : strOldCode = ""
            strOldDescription = "" : strOldBizSource = "" : strOldLocation = "" : strOldDepartment = ""

            If sFinCode = "" Then
                Exit Function
            End If

            strSPName = "Finproc_Trx_AR_NonDeductableExpensesTDDelete"

            ' The key is passed as an Int parameter while sFinCode is a string. It must hold a
            ' whole number, or the call fails and falls into the Catch.
            cmdDelete = New System.Data.SqlClient.SqlParameter("@Fin_AR_NonDeductExpTD_Code", SqlDbType.Int)
            cmdDelete.Value = sFinCode

            ' The descriptive values are read before the delete because the row, and so its year,
            ' period, codes and descriptions, will be gone afterwards. If no row matches, they
            ' stay as the empty strings set above.
            gf_RetrieveExistingCode(sFinCode, strOldYear, strOldPeriod, strOldCode, strOldDescription, strOldBizSource, strOldLocation, strOldDepartment)

            ' The audit entry must succeed first. If it returns False, the delete procedure is
            ' never called.
            If gf_AuditTrialInsert(sFormName, strOldBizSource, strOldLocation, strOldDepartment, "", "", strOldCode, strOldDescription, "", "", strOldYear, strOldPeriod, "", "Delete", False) = False Then
                gf_DeleteRecord = False
                Exit Function
            End If

            ' The delete is treated as successful once the procedure returns without throwing. No
            ' row count or return value is checked.
            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, strSPName, cmdDelete)
            gf_DeleteRecord = True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_DeleteRecord = False
        End Try
    End Function

    ''' <summary>
    ''' Inserts when sFinCode is empty and updates otherwise. Both paths pass the same ten
    ''' parameters to a stored procedure after writing an audit entry labelled "Insert" or "Update".
    ''' gf_Validate holds the duplicate check; this method does not repeat it.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef sFinCode As String, _
                                  ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                  ByRef cboItem As DrateTix.FMerge_LookUp, _
                                  ByRef cboBizSource As DrateTix.FMerge_LookUp, _
                                  ByRef cboLocation As DrateTix.FMerge_LookUp, _
                                  ByRef cboDepartment As DrateTix.FMerge_LookUp, _
                                  ByRef txtHistoricalAdjustment As DrateTix.FMerge_NumberBox, _
                                  ByRef txtClosingBalance As DrateTix.FMerge_NumberBox, _
                                  ByRef sFormName As String) As Boolean
        Dim cmdParam As SqlParameter
        Dim cmdCompanyID, cmdFiscalYear, cmdFiscalMonth As SqlParameter
        Dim cmdItemCode, cmdBizSource, cmdLocation, cmdDepartment, cmdHistoricalAdj, cmdClosingBalance As SqlParameter
        Dim strAction, strSPName As String

        Try

            strAction = ""

            ' CompanyID and the four lookup codes are sent as Int parameters. The values read from
            ' the controls must convert to whole numbers when the procedure runs.
            cmdCompanyID = New SqlParameter("@CompanyID", SqlDbType.Int)
            cmdFiscalYear = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            cmdFiscalMonth = New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            cmdItemCode = New SqlParameter("@Fin_AR_AccCode", SqlDbType.Int)
            cmdBizSource = New SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.Int)
            cmdLocation = New SqlParameter("@Fin_AR_Location_Code", SqlDbType.Int)
            cmdDepartment = New SqlParameter("@Fin_AR_Department_Code", SqlDbType.Int)
            cmdHistoricalAdj = New SqlParameter("@HistoricalAdjustment", SqlDbType.Decimal)
            cmdClosingBalance = New SqlParameter("@ClosingBalance", SqlDbType.Decimal)
            ' By default the last parameter is the insert procedure's output
            ' @Fin_AR_Trx_ReturnCode. The update branch replaces it, so both procedures still
            ' receive ten parameters in the same position order.
            cmdParam = New SqlParameter("@Fin_AR_Trx_ReturnCode", SqlDbType.Int)

            If sFinCode = "" Then
                strSPName = "Finproc_Trx_AR_NonDeductableExpensesTDInsert"
                With cmdParam
                    ' The second assignment overwrites the first, so the output parameter starts
                    ' at 0. Its value is not read back after the call.
                    .Direction = ParameterDirection.Output
                    .Value = ""
                    .Value = 0
                End With
                strAction = "Insert"
            Else
                strSPName = "Finproc_Trx_AR_NonDeductableExpensesTDUpdate"
                ' For an update, the last slot carries the key of the row to change instead of the
                ' output parameter.
                cmdParam = New SqlParameter("@Fin_AR_NonDeductExpTD_Code", SqlDbType.Int)
                cmdParam.Value = sFinCode
                strAction = "Update"
            End If

            cmdCompanyID.Value = gCompanyID
            cmdFiscalYear.Value = gCurrentYear
            cmdFiscalMonth.Value = cboPeriod.Text("FiscalMonth")
            cmdItemCode.Value = cboItem.Text("Fin_AR_AccCode")
            cmdBizSource.Value = cboBizSource.Text("Fin_AR_BizSource_Code")
            cmdLocation.Value = cboLocation.Text("Fin_AR_Location_Code")
            cmdDepartment.Value = cboDepartment.Text("Fin_AR_Department_Code")
            ' The number boxes' text goes through IsDBNumberNull before being set on the Decimal
            ' parameters.
            cmdHistoricalAdj.Value = IsDBNumberNull(txtHistoricalAdjustment.Text)
            cmdClosingBalance.Value = IsDBNumberNull(txtClosingBalance.Text)

            ' The audit entry records display texts, cboBizSource.Text and cboItem.Text("Code"),
            ' rather than the numeric codes sent to the procedure. It is written before the save,
            ' and a False result stops the save.
            If gf_AuditTrialInsert(sFormName, cboBizSource.Text, cboLocation.Text, cboDepartment.Text, "", "", cboItem.Text("Code"), cboItem.Text, "", "", _
            gCurrentYear, cmdFiscalMonth.Value, "", strAction, False) = False Then
                gf_SaveRecord = False
                Exit Function
            End If

            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, strSPName, cmdCompanyID, cmdFiscalYear, cmdFiscalMonth, cmdItemCode, cmdBizSource, cmdLocation, cmdDepartment, cmdHistoricalAdj, _
                                                    cmdClosingBalance, cmdParam)
            gf_SaveRecord = True

        Catch ex As Exception
            ' False is set both before and after the error handler, so the result is False
            ' whatever the handler does.
            gf_SaveRecord = False
            gclsError.gf_ErrorHandler(ex, True)
            gf_SaveRecord = False
        End Try
    End Function
    ''' <summary>
    ''' Fills the ByRef strings with the year, period, item code and description, and the business
    ''' source, location and department descriptions of one record. Fields stay unchanged if no row
    ''' is found. Exceptions are rethrown so the caller's handler deals with them.
    ''' </summary>
    Private Function gf_RetrieveExistingCode(ByRef sFinCode As String, _
                                             ByRef sFiscalYear As String, _
                                             ByRef sFiscalMonth As String, _
                                             ByRef sCode As String, _
                                             ByRef sDescription As String, _
                                             ByRef sBizSource As String, _
                                             ByRef sLocation As String, _
                                             ByRef sDepartment As String) As Boolean
        Dim dsData As DataSet
        Dim strSQLStatement As String

        Try
            dsData = New DataSet
            ' The same inner joins as the grid query mean a record with a missing master row
            ' returns no row here either, leaving the caller's values untouched.
            strSQLStatement = "SELECT FiscalYear, FiscalMonth, B.Code, B.Description, C.Description AS BizSource, D.Description AS Location," _
                                    & "        E.Description AS Department" _
                                    & " FROM Trx_AR_NonDeductableExpensesTD A WITH (NOLOCK)" _
                                    & " INNER JOIN M_AR_AccCode B WITH (NOLOCK)" _
                                    & " ON      A.Fin_AR_AccCode = B.Fin_AR_AccCode" _
                                    & "      INNER JOIN M_AR_BizSource C WITH (NOLOCK)" _
                                    & " ON A.Fin_AR_BizSource_Code = C.Fin_AR_BizSource_Code" _
                                    & "      INNER JOIN M_AR_Location D WITH (NOLOCK)" _
                                    & " ON A.Fin_AR_Location_Code = D.Fin_AR_Location_Code" _
                                    & "      INNER JOIN M_AR_Department E WITH (NOLOCK)" _
                                    & " ON A.Fin_AR_Department_Code = E.Fin_AR_Department_Code" _
                                    & " WHERE A.CompanyID = '" & lf_QuoteValue(gCompanyID) _
                                    & "' AND Fin_AR_NonDeductExpTD_Code = '" & lf_QuoteValue(sFinCode) & "'"
            dsData = clsConnection.gf_ExecuteDataset(strSQLStatement)
            With dsData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' These assignments convert each column to String implicitly.
                            sFiscalYear = .Rows(0)("FiscalYear")
                            sFiscalMonth = .Rows(0)("FiscalMonth")
                            sCode = .Rows(0)("Code")
                            sDescription = .Rows(0)("Description")
                            sBizSource = .Rows(0)("BizSource")
                            sLocation = .Rows(0)("Location")
                            sDepartment = .Rows(0)("Department")
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Loads one record by key into the period, item and dimension lookups and the two number
    ''' boxes. It returns True when the query runs, even if no row matched and the controls were
    ''' left unchanged.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, _
                                      ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                      ByRef cboItem As DrateTix.FMerge_LookUp, _
                                      ByRef cboBizSource As DrateTix.FMerge_LookUp, _
                                      ByRef cboLocation As DrateTix.FMerge_LookUp, _
                                      ByRef cboDepartment As DrateTix.FMerge_LookUp, _
                                      ByRef txtHistoricalAdjustment As DrateTix.FMerge_NumberBox, _
                                      ByRef txtClosingBalance As DrateTix.FMerge_NumberBox) As Boolean
        Dim dsData As DataSet
        Dim strSQLStatement As String

        Try
            dsData = New DataSet
            ' This lookup filters on the key alone, with no CompanyID condition.
            strSQLStatement = "SELECT FiscalMonth, Fin_AR_AccCode, Fin_AR_BizSource_Code, Fin_AR_Location_Code, Fin_AR_Department_Code, HistoricalAdjustment," _
                                    & "        ClosingBalance" _
                                    & " FROM Trx_AR_NonDeductableExpensesTD WITH (NOLOCK)" _
                                    & " WHERE Fin_AR_NonDeductExpTD_Code = '" & lf_QuoteValue(sFinCode) & "'"
            dsData = clsConnection.gf_ExecuteDataset(strSQLStatement)
            With dsData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' ReturnID is given each stored value together with the column name to
                            ' match in the lookup. The names must match the lookup's columns, as
                            ' they do in gf_SaveRecord.
                            cboPeriod.ReturnID(IsDBStrNull(.Rows(0)("FiscalMonth")), "FiscalMonth")
                            cboItem.ReturnID(IsDBStrNull(.Rows(0)("Fin_AR_AccCode")), "Fin_AR_AccCode")
                            cboBizSource.ReturnID(IsDBStrNull(.Rows(0)("Fin_AR_BizSource_Code")), "Fin_AR_BizSource_Code")
                            cboLocation.ReturnID(IsDBStrNull(.Rows(0)("Fin_AR_Location_Code")), "Fin_AR_Location_Code")
                            cboDepartment.ReturnID(IsDBStrNull(.Rows(0)("Fin_AR_Department_Code")), "Fin_AR_Department_Code")
                            txtHistoricalAdjustment.Text = FormatNumber(IsDBNumberNull(.Rows(0)("HistoricalAdjustment")), False)
                            txtClosingBalance.Text = FormatNumber(IsDBNumberNull(.Rows(0)("ClosingBalance")), False)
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
    ''' Finds the key of the record for the current company and year with the given month and the
    ''' selected item, business source, location and department. It writes the key into sFinCode, or
    ''' leaves an empty string when none exists, and returns False only when an exception occurs.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, _
                                      ByRef sFiscalMonth As String, _
                                      ByRef cboItem As DrateTix.FMerge_LookUp, _
                                      ByRef cboBizSource As DrateTix.FMerge_LookUp, _
                                      ByRef cboLocation As DrateTix.FMerge_LookUp, _
                                      ByRef cboDepartment As DrateTix.FMerge_LookUp) As Boolean
        Dim dsData As DataSet
        Dim strSQLStatement As String

        Try
            gf_RetrieveRecord = True
            dsData = New DataSet

            ' Resetting the key first means a caller gets an empty sFinCode, not a stale one, when
            ' no row matches.
            sFinCode = ""

            strSQLStatement = "SELECT Fin_AR_NonDeductExpTD_Code FROM Trx_AR_NonDeductableExpensesTD WITH (NOLOCK)" _
                            & " WHERE CompanyID = '" & lf_QuoteValue(gCompanyID) _
                            & "' AND FiscalYear = '" & lf_QuoteValue(gCurrentYear) _
                            & "' AND       FiscalMonth = '" & lf_QuoteValue(sFiscalMonth) & "'" _
                            & " AND Fin_AR_AccCode = '" & lf_QuoteValue(cboItem.Text("Fin_AR_AccCode")) & "'" _
                            & " AND       Fin_AR_BizSource_Code = '" & lf_QuoteValue(cboBizSource.Text("Fin_AR_BizSource_Code")) & "'" _
                            & " AND       Fin_AR_Location_Code = '" & lf_QuoteValue(cboLocation.Text("Fin_AR_Location_Code")) & "'" _
                            & " AND       Fin_AR_Department_Code = '" & lf_QuoteValue(cboDepartment.Text("Fin_AR_Department_Code")) & "'"

            dsData = clsConnection.gf_ExecuteDataset(strSQLStatement)
            With dsData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' Only the first row's key is taken. The identifying columns are kept
                            ' unique by gf_Validate, so at most one row is expected.
                            sFinCode = .Rows(0)("Fin_AR_NonDeductExpTD_Code")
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
    ''' Converts the value to text and doubles each single quote so it can sit inside a quoted SQL
    ''' literal; for example, AB'C becomes AB''C. Convert.ToString turns Nothing into an empty
    ''' string.
    ''' </summary>
    Private Shared Function lf_QuoteValue(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Checks the save permission when blnIsSave is True and the delete permission otherwise, both
    ''' for the "MultiIncomeExp" form and the current UserGroupId. Any exception denies the action.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean
        Try
            gf_ValidateUserSecurities = True
            If blnIsSave = True Then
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
