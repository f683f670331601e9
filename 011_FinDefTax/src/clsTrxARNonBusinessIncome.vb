''' <summary>
''' Data logic for the non-business income screen. The screen works through the overloads that take
''' its controls.
''' </summary>
Public Class clsTrxARNonBusinessIncome
    Inherits clsData

    ''' <summary>
    ''' The parameterless overrides have empty bodies, so they return the default value: False, or
    ''' Nothing for the DataSet.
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

    ''' <summary>
    ''' Every value concatenated into SQL in this class, including gCompanyID and gCurrentYear,
    ''' passes through here.
    ''' </summary>
    Private Function gf_SqlText(ByVal sValue As String) As String
        'Double single quotes so a value cannot break out of its SQL literal
        Return Replace(sValue, "'", "''")
    End Function

    ''' <summary>
    ''' Loads the current company's entries for gCurrentYear into the summary grid, then sets up the
    ''' period, source, location, department and item lookups.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef dgvSummary As DrateTix.FMerge_DataGridView_Ext, _
                                     ByRef txtYear As DrateTix.FMerge_TextBox, _
                                     ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                     ByRef lblPeriod As System.Windows.Forms.Label, _
                                     ByRef cboItem As DrateTix.FMerge_LookUp, _
                                     ByRef cboBizSource As DrateTix.FMerge_LookUp, _
                                     ByRef cboLocation As DrateTix.FMerge_LookUp, _
                                     ByRef cboDepartment As DrateTix.FMerge_LookUp) As Boolean

        '***************************************************************
        '*Purpose: To Initialized Form
        '*
        '*Input : NoArg
        '*Output: NoArg
        '*
        '*Created : 29-01-2013
        '***************************************************************
        '***WARNING: After UPGRADE, please check carefully "SPACE"
        '***characters used in strSQL variable. As,the VB6 application
        '***was ignoring extra SPACEs between words and the application
        '***relied on this SPACE-reducing-feature. However, VB.NET is
        '***not ignoring extra SPACEs and causing undesired results. 
        '***That's why, extra SPACEs, powered by UPGRADE WIZARDS,
        '***have been REMOVED from strSQL variable.
        Try

            Dim ds As DataSet
            Dim strSQL As String

            ' FiscalMonth is text, so it is cast to int for sorting; this gives 1, 2, ..., 10
            ' rather than 1, 10, 11, 2. The INNER JOINs leave out any entry whose item, source,
            ' location or department has no master row.
            strSQL = "SELECT Fin_AR_NonBusinessIncome_Code, B.Code, B.Description, " & _
                     "C.Description AS BizSource, D.Description AS Location, " & _
                     "       E.Description AS Department, FiscalMonth FROM Trx_AR_NonBusinessIncome A WITH (NOLOCK) INNER JOIN " & _
                     "M_AR_AccCode B WITH (NOLOCK) ON " & _
                     "     A.Fin_AR_AccCode = B.Fin_AR_AccCode " & _
                     "     INNER JOIN M_AR_BizSource C WITH (NOLOCK) ON A.Fin_AR_BizSource_Code = C.Fin_AR_BizSource_Code " & _
                     "     INNER JOIN M_AR_Location D WITH (NOLOCK) ON A.Fin_AR_Location_Code = D.Fin_AR_Location_Code " & _
                     "     INNER JOIN M_AR_Department E WITH (NOLOCK) ON A.Fin_AR_Department_Code = E.Fin_AR_Department_Code " & _
                     "WHERE A.CompanyID = '" & gf_SqlText(gCompanyID) & "' AND FiscalYear = '" & gf_SqlText(gCurrentYear) & "' " & _
                     "AND CAST(FiscalMonth AS int) <> 99 ORDER BY CAST(FiscalMonth AS int), B.Code"
            ds = gf_ExecuteDataset(strSQL)

            ' The grid columns are generated from the query's column names and aliases. DataSource
            ' must therefore be set before the columns are formatted, and renaming an alias in the
            ' SQL breaks the Columns(...) lookups below.
            With dgvSummary.dgvData
                .DataSource = ds.Tables(0)
                .Refresh()
                .Columns("Fin_AR_NonBusinessIncome_Code").Visible = False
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

            Call gs_ARTranxInitializePeriod(txtYear, cboPeriod, lblPeriod)
            Call gs_ARTranxInitializeBizLocDepart(cboBizSource, cboLocation, cboDepartment, True, True)
            Call gs_ARTranxInitializeARAcc(cboItem, "NonBusinessIncome")


        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Fills the Balance B/F and current-income boxes for the chosen item, source, location,
    ''' department and period. Both boxes are set only after both queries succeed. Any exception is
    ''' reported and both boxes are cleared.
    ''' </summary>
    Public Sub gs_RetrieveBalBF(ByRef cboItem As DrateTix.FMerge_LookUp, _
                                ByRef cboBizSource As DrateTix.FMerge_LookUp, _
                                ByRef cboLocation As DrateTix.FMerge_LookUp, _
                                ByRef cboDepartment As DrateTix.FMerge_LookUp, _
                                ByRef sFiscalMonth As String, _
                              ByRef txtBalanceBF As DrateTix.FMerge_NumberBox, _
                              ByRef txtBFCurrent As DrateTix.FMerge_NumberBox)

        '***************************************************************
        '*Purpose: Retrieve Balance B/F Value
        '*
        '*Input: NoArg
        '*Output: NoArg
        '*
        '*Created : 29-01-2013
        '***************************************************************
        '***WARNING: After UPGRADE, please check carefully "SPACE"
        '***characters used in strSQL variable. As,the VB6 application
        '***was ignoring extra SPACEs between words and the application
        '***relied on this SPACE-reducing-feature. However, VB.NET is
        '***not ignoring extra SPACEs and causing undesired results. 
        '***That's why, extra SPACEs, powered by UPGRADE WIZARDS,
        '***have been REMOVED from strSQL variable.
        Try
            Dim oDs As DataSet
            oDs = New DataSet

            Dim dBalanceBF, dIncomeCurrentYear As Double
            Dim sFiscalYear, strSQL As String

            Dim dStatus As String = ""    '[Add] 20/02/2013

            ' The opening figure comes from the period-99 row of the previous financial year for
            ' the same company, item, source, location and department. When no such row exists,
            ' dBalanceBF stays 0.
            sFiscalYear = retrievePreviousFinancialYear()

            'Retrieve BalanceBF
            strSQL = "SELECT ClosingBalance FROM Trx_AR_NonBusinessIncome WITH (NOLOCK) WHERE CompanyID = '" & gf_SqlText(gCompanyID) & "' " & _
                     "AND Fin_AR_AccCode = '" & gf_SqlText(cboItem.Text("Fin_AR_AccCode")) & "' AND       Fin_AR_BizSource_Code = '" & gf_SqlText(cboBizSource.Text("Fin_AR_BizSource_Code")) & "' " & _
                     "AND       Fin_AR_Location_Code = '" & gf_SqlText(cboLocation.Text("Fin_AR_Location_Code")) & "' AND       Fin_AR_Department_Code = '" & gf_SqlText(cboDepartment.Text("Fin_AR_Department_Code")) & "' " & _
                     "AND       FiscalYear = '" & gf_SqlText(sFiscalYear) & "' AND CAST(FiscalMonth AS INT) = '99'"

            oDs = gf_ExecuteDataset(strSQL)

            With oDs
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            dBalanceBF = IsDBNumberNull(.Rows(0).Item("ClosingBalance"))
                        End If
                    End With
                End If
            End With

            'Retrieve Historical Adjustment and Income Current Year
            strSQL = "SELECT ISNULL(SUM(ISNULL(HistoricalAdjustment,0)),0) AS HistoricalAdjustment, " & _
                     "       ISNULL(SUM(ISNULL(IncomeCurrentYear,0)),0) AS IncomeCurrentYear FROM Trx_AR_NonBusinessIncome WITH (NOLOCK) WHERE CompanyID = '" & gf_SqlText(gCompanyID) & "' " & _
                     "AND FiscalYear = '" & gf_SqlText(gCurrentYear) & "' " & _
                     "AND       CAST(FiscalMonth AS INT) < '" & gf_SqlText(sFiscalMonth) & "' AND Fin_AR_AccCode = '" & gf_SqlText(cboItem.Text("Fin_AR_AccCode")) & "' " & _
                     "AND       Fin_AR_BizSource_Code = '" & gf_SqlText(cboBizSource.Text("Fin_AR_BizSource_Code")) & "' AND       Fin_AR_Location_Code = '" & gf_SqlText(cboLocation.Text("Fin_AR_Location_Code")) & "' " & _
                     "AND       Fin_AR_Department_Code = '" & gf_SqlText(cboDepartment.Text("Fin_AR_Department_Code")) & "'"
            ' Balance B/F is the previous year's period-99 ClosingBalance plus the
            ' HistoricalAdjustment of every current-year period strictly before the chosen one, so
            ' the chosen period itself is left out. Example: closing 10,000 with adjustments of
            ' 500 in period 1 and -200 in period 2 gives 10,300 when period 3 is chosen.
            ' IncomeCurrentYear is summed over the same earlier periods. The CAST compares periods
            ' as numbers, so period 10 counts as after 9, and sFiscalMonth must hold numeric text.
            oDs = gf_ExecuteDataset(strSQL)

            With oDs
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' ISNULL around SUM makes a match of no rows return 0 instead of NULL,
                            ' so these reads never get DBNull. The += keeps the period-99 balance
                            ' read above.
                            dBalanceBF += .Rows(0).Item("HistoricalAdjustment")
                            dIncomeCurrentYear = .Rows(0).Item("IncomeCurrentYear")


                        End If
                    End With
                End If
            End With

            txtBalanceBF.Text = FormatNumber(dBalanceBF, False)
            txtBFCurrent.Text = FormatNumber(dIncomeCurrentYear, False)

        Catch ex As Exception
            txtBalanceBF.Text = ""
            txtBFCurrent.Text = ""
            gclsError.gf_ErrorHandler(ex, True)
        End Try


    End Sub

    ''' <summary>
    ''' Returns True only when an AR profile exists, the required lookups are filled, and no other
    ''' entry has the same key combination.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef ErrorProvider As ErrorProvider, _
                                ByRef sFinCode As String, _
                                ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                ByRef cboItem As DrateTix.FMerge_LookUp, _
                                ByRef cboBizSource As DrateTix.FMerge_LookUp, _
                                ByRef cboLocation As DrateTix.FMerge_LookUp, _
                                ByRef cboDepartment As DrateTix.FMerge_LookUp) As Boolean

        '***************************************************************
        '*Purpose: To Validate whether is there any blank input / 
        '*             Any duplicate value insert into table
        '*
        '*Input : NoArg
        '*Output: NoArg
        '*
        '*Created : 29-01-2013
        '*
        '*Modified : 31-05-2017
        '***************************************************************
        '***WARNING: After UPGRADE, please check carefully "SPACE"
        '***characters used in strSQL variable. As,the VB6 application
        '***was ignoring extra SPACEs between words and the application
        '***relied on this SPACE-reducing-feature. However, VB.NET is
        '***not ignoring extra SPACEs and causing undesired results. 
        '***That's why, extra SPACEs, powered by UPGRADE WIZARDS,
        '***have been REMOVED from strSQL variable.
        Try
            ' Starts as True. Each failed check sets False and leaves at once, so at most one
            ' field is flagged per call; a duplicate is the exception and flags every key field.
            gf_Validate = True

            Dim ds As DataSet
            Dim strSQL As String

            ' Clears markers left by the previous call so that only the current failure is shown.
            ErrorProvider.Clear()
            ds = New DataSet

            'Perform Pre Criteria Validation Returning False without Continue

            If Not gf_DetermineIsARProfileExists() Then
                ' A missing AR profile stops validation with a message box and no field marker.
                gclsError.gf_ErrorHandler("NoARProfile", MessageBoxButtons.OK, MessageBoxIcon.Error, True)
                Return False
            End If

            'Perform Header Validation (Non Grid)
            If gTransactionYearType <> "YEAR" Then
                ' The period is required only when gTransactionYearType is not "YEAR". For "YEAR",
                ' the duplicate check below also leaves the period field unmarked. Trim makes a
                ' whitespace-only entry count as blank.
                If cboPeriod.Text.Trim() = "" Then
                    ErrorProvider.SetError(cboPeriod, clsError.resourcesError.GetString("InvARPeriod"))
                    gf_Validate = False
                    Exit Function
                End If
            End If

            If cboItem.Text.Trim() = "" Then
                ErrorProvider.SetError(cboItem, clsError.resourcesError.GetString("InvalidIncomeExpenditureItem"))
                gf_Validate = False
                Exit Function
            End If

            If Not gf_ARTranxValidatedBizLocDepart(ErrorProvider, cboBizSource, cboLocation, cboDepartment) Then
                gf_Validate = False
                Exit Function
            End If

            'Perform Duplicate Verification
            strSQL = "SELECT * FROM Trx_AR_NonBusinessIncome WITH (NOLOCK) WHERE CompanyID = '" & gf_SqlText(gCompanyID) & "' AND FiscalYear = '" & gf_SqlText(gCurrentYear) & "' " & _
                     "AND       FiscalMonth = '" & gf_SqlText(cboPeriod.Text("FiscalMonth")) & "' AND       Fin_AR_AccCode = '" & gf_SqlText(cboItem.Text("Fin_AR_AccCode")) & "' " & _
                     "AND       Fin_AR_BizSource_Code = '" & gf_SqlText(cboBizSource.Text("Fin_AR_BizSource_Code")) & "' AND       Fin_AR_Location_Code = '" & gf_SqlText(cboLocation.Text("Fin_AR_Location_Code")) & "' " & _
                     "AND       Fin_AR_Department_Code = '" & gf_SqlText(cboDepartment.Text("Fin_AR_Department_Code")) & "'"

            ' The duplicate check matches company, year, period, item, source, location and
            ' department. When editing, the record's own key is excluded so that saving it
            ' unchanged is not reported as a duplicate of itself. An empty sFinCode means a new
            ' record, so every match counts.
            If sFinCode <> "" Then strSQL = strSQL & " AND Fin_AR_NonBusinessIncome_Code <> '" & gf_SqlText(sFinCode) & "'"

            ds = gf_ExecuteDataset(strSQL)
            With (ds)
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            If gTransactionYearType <> "YEAR" Then ErrorProvider.SetError(cboPeriod, clsError.resourcesError.GetString("InvalidDuplicateRecords"))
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
            gclsError.gf_ErrorHandler(ex, False)
            gf_Validate = False
        End Try
    End Function

    ''' <summary>
    ''' Writes the audit trail first and then deletes the entry with key sFinCode. Returns True once
    ''' the procedure call returns without an exception.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef sFinCode As String, _
                                    ByRef sFormName As String) As Boolean

        '***************************************************************
        '*Purpose: To Delete Record from database
        '*
        '*Input : NoArg
        '*Output: NoArg
        '*
        '*Created : 29-01-2013
        '*
        '*Modified : 22-03-2013
        '*Remarks : Modify AuditTrial Part
        '***************************************************************
        '***WARNING: After UPGRADE, please check carefully "SPACE"
        '***characters used in strSQL variable. As,the VB6 application
        '***was ignoring extra SPACEs between words and the application
        '***relied on this SPACE-reducing-feature. However, VB.NET is
        '***not ignoring extra SPACEs and causing undesired results. 
        '***That's why, extra SPACEs, powered by UPGRADE WIZARDS,
        '***have been REMOVED from strSQL variable.

        Dim sParam As String
        Dim IDParam As SqlClient.SqlParameter
        Dim strOldYear As String        'Existing
        Dim strOldPeriod As String      'Existing
        Dim strOldCode As String        'Existing
        Dim strOldDesc As String        'Existing
        Dim strOldBizSource As String   'Existing
        Dim strOldLocation As String    'Existing
        Dim strOldDepartment As String  'Existing

        Try
            ' Preset to empty strings because gf_RetrieveExistingCode leaves its outputs untouched
            ' when no row is found or the query fails. In that case the audit row carries blanks.
            strOldYear = ""
            strOldPeriod = ""
            strOldCode = ""
            strOldDesc = ""
            strOldBizSource = ""
            strOldLocation = ""
            strOldDepartment = ""

            ' An empty key returns False without writing the audit trail or calling the procedure.
            If sFinCode = "" Then Exit Function

            sParam = "Finproc_Trx_AR_NonBusinessIncomeDelete"
            ' sFinCode must hold numeric text because the parameter is typed Int.
            IDParam = New SqlClient.SqlParameter("@Fin_AR_NonBusinessIncome_Code", SqlDbType.Int)
            IDParam.Value = sFinCode

            'Audit Trail
            Call gf_RetrieveExistingCode(sFinCode, strOldYear, strOldPeriod, strOldCode, _
                                         strOldDesc, strOldBizSource, strOldLocation, _
                                         strOldDepartment)

            ' The old values are read and logged before the delete because the row no longer
            ' exists afterwards. If the audit insert returns False, the delete procedure is not
            ' run.
            If gf_AuditTrialInsert(sFormName, strOldBizSource, strOldLocation, strOldDepartment, _
                           "", "", strOldCode, strOldDesc, _
                           "", "", strOldYear, strOldPeriod, "", "Delete", False) = False Then
                gf_DeleteRecord = False
                Exit Function
            End If

            Call gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sParam, IDParam)

            gf_DeleteRecord = True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_DeleteRecord = False
        End Try
    End Function

    ''' <summary>
    ''' Inserts a new entry when sFinCode is empty, otherwise updates that entry. The audit row is
    ''' written before the procedure runs.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef sFinCode As String, _
                                  ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                  ByRef cboItem As DrateTix.FMerge_LookUp, _
                                  ByRef cboBizSource As DrateTix.FMerge_LookUp, _
                                  ByRef cboLocation As DrateTix.FMerge_LookUp, _
                                  ByRef cboDepartment As DrateTix.FMerge_LookUp, _
                                  ByRef txtHistoricalAdjustment As DrateTix.FMerge_NumberBox, _
                                  ByRef txtCurrent As DrateTix.FMerge_NumberBox, _
                                  ByRef txtClosingBalance As DrateTix.FMerge_NumberBox, _
                                  ByRef sFormName As String) As Boolean

        '***************************************************************
        '*Purpose: To Save record into the database
        '*
        '*Input : NoArg
        '*Output: NoArg
        '*
        '*Created : 29-01-2013
        '*
        '*Modified : 22-03-2013
        '*Remarks : Modify AuditTrial Part
        '***************************************************************
        '***WARNING: After UPGRADE, please check carefully "SPACE"
        '***characters used in strSQL variable. As,the VB6 application
        '***was ignoring extra SPACEs between words and the application
        '***relied on this SPACE-reducing-feature. However, VB.NET is
        '***not ignoring extra SPACEs and causing undesired results. 
        '***That's why, extra SPACEs, powered by UPGRADE WIZARDS,
        '***have been REMOVED from strSQL variable.

        Dim sMode, sParam As String
        Dim CompanyIDParam, FiscalYearParam, FiscalMonthParam As SqlClient.SqlParameter
        Dim Fin_AR_AccCodeParam, Fin_AR_BizSource_CodeParam As SqlClient.SqlParameter
        Dim Fin_AR_Location_CodeParam, Fin_AR_Department_CodeParam As SqlClient.SqlParameter
        Dim HistoricalAdjustmentParam, IncomeCurrentYearParam, ClosingBalanceParam As SqlClient.SqlParameter
        Dim Fin_AR_Trx_ReturnCodeParam As SqlClient.SqlParameter

        Try

            sMode = ""

            'Prepare SQL Parameters
            CompanyIDParam = New SqlClient.SqlParameter("@CompanyID", SqlDbType.Int)
            FiscalYearParam = New SqlClient.SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            FiscalMonthParam = New SqlClient.SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            Fin_AR_AccCodeParam = New SqlClient.SqlParameter("@Fin_AR_AccCode", SqlDbType.Int)
            Fin_AR_BizSource_CodeParam = New SqlClient.SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.Int)
            Fin_AR_Location_CodeParam = New SqlClient.SqlParameter("@Fin_AR_Location_Code", SqlDbType.Int)
            Fin_AR_Department_CodeParam = New SqlClient.SqlParameter("@Fin_AR_Department_Code", SqlDbType.Int)
            HistoricalAdjustmentParam = New SqlClient.SqlParameter("@HistoricalAdjustment", SqlDbType.Decimal)
            IncomeCurrentYearParam = New SqlClient.SqlParameter("@IncomeCurrentYear", SqlDbType.Decimal)
            ClosingBalanceParam = New SqlClient.SqlParameter("@ClosingBalance", SqlDbType.Decimal)
            Fin_AR_Trx_ReturnCodeParam = New SqlClient.SqlParameter("@Fin_AR_Trx_ReturnCode", SqlDbType.Int)

            'Specify Insert or Update
            If sFinCode = "" Then
                ' An empty sFinCode means a new record. The insert procedure gets
                ' @Fin_AR_Trx_ReturnCode as an output parameter.
                sParam = "Finproc_Trx_AR_NonBusinessIncomeInsert"
                Fin_AR_Trx_ReturnCodeParam.Direction = ParameterDirection.Output
                Fin_AR_Trx_ReturnCodeParam.Value = ""
                Fin_AR_Trx_ReturnCodeParam.Value = 0
                sMode = "Insert"
            Else
                sParam = "Finproc_Trx_AR_NonBusinessIncomeUpdate"
                ' In update mode this variable is replaced by an input parameter named
                ' @Fin_AR_NonBusinessIncome_Code that carries the existing key. The last argument
                ' of the procedure call below is therefore the output code on insert and the
                ' record key on update.
                Fin_AR_Trx_ReturnCodeParam = New SqlClient.SqlParameter("@Fin_AR_NonBusinessIncome_Code", SqlDbType.Int)
                Fin_AR_Trx_ReturnCodeParam.Value = sFinCode
                sMode = "Update"
            End If

            CompanyIDParam.Value = gCompanyID
            FiscalYearParam.Value = gCurrentYear
            FiscalMonthParam.Value = cboPeriod.Text("FiscalMonth")
            Fin_AR_AccCodeParam.Value = cboItem.Text("Fin_AR_AccCode")
            Fin_AR_BizSource_CodeParam.Value = cboBizSource.Text("Fin_AR_BizSource_Code")
            Fin_AR_Location_CodeParam.Value = cboLocation.Text("Fin_AR_Location_Code")
            Fin_AR_Department_CodeParam.Value = cboDepartment.Text("Fin_AR_Department_Code")
            HistoricalAdjustmentParam.Value = IsDBNumberNull(txtHistoricalAdjustment.Text)
            IncomeCurrentYearParam.Value = IsDBNumberNull(txtCurrent.Text)
            ClosingBalanceParam.Value = IsDBNumberNull(txtClosingBalance.Text)

            'Audit Trail
            If gf_AuditTrialInsert(sFormName, cboBizSource.Text, cboLocation.Text, cboDepartment.Text, "", "", cboItem.Text("Code"), cboItem.Text, _
                   "", "", gCurrentYear, FiscalMonthParam.Value, "", sMode, False) = False Then
                gf_SaveRecord = False
                Exit Function
            End If

            ' Runs only after the audit insert returned True, so a failed audit means nothing is
            ' saved. The audit gets the lookups' display text, while the procedure gets their key
            ' columns.
            Call gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sParam, CompanyIDParam, FiscalYearParam, FiscalMonthParam, _
                                           Fin_AR_AccCodeParam, Fin_AR_BizSource_CodeParam, Fin_AR_Location_CodeParam, Fin_AR_Department_CodeParam, _
                                           HistoricalAdjustmentParam, IncomeCurrentYearParam, ClosingBalanceParam, Fin_AR_Trx_ReturnCodeParam)

            gf_SaveRecord = True

        Catch ex As Exception
            gf_SaveRecord = False
            gclsError.gf_ErrorHandler(ex, True)
            gf_SaveRecord = False
        End Try
    End Function

    ''' <summary>
    ''' Fills the outputs from the record with this key in the current company. When no row is
    ''' found, including when any joined master row is missing, or when an error occurs, the outputs
    ''' are left as the caller passed them.
    ''' </summary>
    Private Function gf_RetrieveExistingCode(ByRef sFinCode As String, _
                                            ByRef sFiscalYear As String, ByRef sFiscalMonth As String, _
                                            ByRef sCode As String, ByRef sDescription As String, _
                                            ByRef sBizSource As String, ByRef sLocation As String, ByRef sDepartment As String) As Boolean
        '=================================================================='
        '   Purpose     :   To retrieve the existing record's year, period, '
        '                   item, business source, location and department  '
        '=================================================================='

        Dim ds As DataSet
        Dim strSQL As String

        Try
            ds = New DataSet

            strSQL = "SELECT FiscalYear, FiscalMonth, B.Code, B.Description, " & _
                     "C.Description AS BizSource, D.Description AS Location, " & _
                     "       E.Description AS Department FROM Trx_AR_NonBusinessIncome A WITH (NOLOCK) INNER JOIN " & _
                     "M_AR_AccCode B WITH (NOLOCK) ON " & _
                     "     A.Fin_AR_AccCode = B.Fin_AR_AccCode " & _
                     "     INNER JOIN M_AR_BizSource C WITH (NOLOCK) ON A.Fin_AR_BizSource_Code = C.Fin_AR_BizSource_Code " & _
                     "     INNER JOIN M_AR_Location D WITH (NOLOCK) ON A.Fin_AR_Location_Code = D.Fin_AR_Location_Code " & _
                     "     INNER JOIN M_AR_Department E WITH (NOLOCK) ON A.Fin_AR_Department_Code = E.Fin_AR_Department_Code " & _
                     "WHERE A.CompanyID = '" & gf_SqlText(gCompanyID) & "' AND Fin_AR_NonBusinessIncome_Code = '" & gf_SqlText(sFinCode) & "'"

            ds = gf_ExecuteDataset(strSQL)

            With (ds)
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            sFiscalYear = .Rows(0).Item("FiscalYear")
                            sFiscalMonth = .Rows(0).Item("FiscalMonth")
                            sCode = .Rows(0).Item("Code")
                            sDescription = .Rows(0).Item("Description")
                            sBizSource = .Rows(0).Item("BizSource")
                            sLocation = .Rows(0).Item("Location")
                            sDepartment = .Rows(0).Item("Department")
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, _
                                     ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                     ByRef cboItem As DrateTix.FMerge_LookUp, _
                                     ByRef cboBizSource As DrateTix.FMerge_LookUp, _
                                     ByRef cboLocation As DrateTix.FMerge_LookUp, _
                                     ByRef cboDepartment As DrateTix.FMerge_LookUp, _
                                     ByRef txtHistoricalAdjustment As DrateTix.FMerge_NumberBox, _
                                     ByRef txtCurrent As DrateTix.FMerge_NumberBox, _
                                     ByRef txtClosingBalance As DrateTix.FMerge_NumberBox) As Boolean

        '***************************************************************
        '*Purpose: To Retrieve Record from Database & Display in Form
        '*
        '*Input : NoArg
        '*Output: NoArg
        '*
        '*Created : 29-01-2013
        '***************************************************************
        '***WARNING: After UPGRADE, please check carefully "SPACE"
        '***characters used in strSQL variable. As,the VB6 application
        '***was ignoring extra SPACEs between words and the application
        '***relied on this SPACE-reducing-feature. However, VB.NET is
        '***not ignoring extra SPACEs and causing undesired results. 
        '***That's why, extra SPACEs, powered by UPGRADE WIZARDS,
        '***have been REMOVED from strSQL variable.
        Try
            Dim strSQL As String
            Dim ds As DataSet

            ds = New DataSet

            ' Looked up by key alone. When no row matches, the controls keep their current
            ' contents and the function still returns True.
            strSQL = "SELECT FiscalMonth, Fin_AR_AccCode, Fin_AR_BizSource_Code, Fin_AR_Location_Code, Fin_AR_Department_Code, HistoricalAdjustment, " & _
                     "       IncomeCurrentYear, ClosingBalance FROM Trx_AR_NonBusinessIncome WITH (NOLOCK) WHERE " & _
                     "Fin_AR_NonBusinessIncome_Code = '" & gf_SqlText(sFinCode) & "'"

            ds = gf_ExecuteDataset(strSQL)
            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            cboPeriod.ReturnID(IsDBStrNull(.Rows(0).Item("FiscalMonth")), "FiscalMonth")
                            cboItem.ReturnID(IsDBStrNull(.Rows(0).Item("Fin_AR_AccCode")), "Fin_AR_AccCode")
                            cboBizSource.ReturnID(IsDBStrNull(.Rows(0).Item("Fin_AR_BizSource_Code")), "Fin_AR_BizSource_Code")
                            cboLocation.ReturnID(IsDBStrNull(.Rows(0).Item("Fin_AR_Location_Code")), "Fin_AR_Location_Code")
                            cboDepartment.ReturnID(IsDBStrNull(.Rows(0).Item("Fin_AR_Department_Code")), "Fin_AR_Department_Code")
                            txtHistoricalAdjustment.Text = FormatNumber(IsDBNumberNull(.Rows(0).Item("HistoricalAdjustment")))
                            txtCurrent.Text = FormatNumber(IsDBNumberNull(.Rows(0).Item("IncomeCurrentYear")))
                            txtClosingBalance.Text = FormatNumber(IsDBNumberNull(.Rows(0).Item("ClosingBalance")))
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
    ''' Looks up the key of the entry for the given period and the current lookups without changing
    ''' the form.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, _
                                     ByRef sFiscalMonth As String, _
                                     ByRef cboItem As DrateTix.FMerge_LookUp, _
                                     ByRef cboBizSource As DrateTix.FMerge_LookUp, _
                                     ByRef cboLocation As DrateTix.FMerge_LookUp, _
                                     ByRef cboDepartment As DrateTix.FMerge_LookUp) As Boolean

        '***************************************************************
        '*Purpose: To Retrieve Record from Database (No Display)
        '*
        '*Input : NoArg
        '*Output: NoArg
        '*
        '*Created : 29-01-2013
        '*
        '*Modified : 31-05-2017
        '***************************************************************
        '***WARNING: After UPGRADE, please check carefully "SPACE"
        '***characters used in strSQL variable. As,the VB6 application
        '***was ignoring extra SPACEs between words and the application
        '***relied on this SPACE-reducing-feature. However, VB.NET is
        '***not ignoring extra SPACEs and causing undesired results. 
        '***That's why, extra SPACEs, powered by UPGRADE WIZARDS,
        '***have been REMOVED from strSQL variable.
        Try
            Dim strSQL As String
            Dim ds As DataSet

            gf_RetrieveRecord = True

            ds = New DataSet
            ' Cleared first, so a combination with no existing entry comes back as "", which
            ' gf_SaveRecord treats as an insert. The function returns False only on an exception,
            ' not when nothing is found.
            sFinCode = ""

            strSQL = "SELECT Fin_AR_NonBusinessIncome_Code FROM Trx_AR_NonBusinessIncome WITH (NOLOCK) WHERE CompanyID = '" & gf_SqlText(gCompanyID) & "' " & _
                     "AND FiscalYear = '" & gf_SqlText(gCurrentYear) & "' " & _
                     "AND       FiscalMonth = '" & gf_SqlText(sFiscalMonth) & "' AND Fin_AR_AccCode = '" & gf_SqlText(cboItem.Text("Fin_AR_AccCode")) & "' " & _
                     "AND       Fin_AR_BizSource_Code = '" & gf_SqlText(cboBizSource.Text("Fin_AR_BizSource_Code")) & "' AND       Fin_AR_Location_Code = '" & gf_SqlText(cboLocation.Text("Fin_AR_Location_Code")) & "' " & _
                     "AND       Fin_AR_Department_Code = '" & gf_SqlText(cboDepartment.Text("Fin_AR_Department_Code")) & "'"

            ds = gf_ExecuteDataset(strSQL)

            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            sFinCode = .Rows(0).Item("Fin_AR_NonBusinessIncome_Code")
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
    ''' When blnIsSave is True the save right is checked, otherwise the delete right; both are
    ''' checked for the "MultiIncomeExp" form and the user's group. An exception denies the action.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean

        '***************************************************************
        '*Purpose: To Validate Individual User Group Security Rights
        '*
        '*Input : NoArg
        '*Output: NoArg
        '*
        '*Created : 30-01-2013
        '***************************************************************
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
