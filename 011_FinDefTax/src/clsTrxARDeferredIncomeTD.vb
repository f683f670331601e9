' Keeps one deferred-income record per company, fiscal year, period, income item, business source,
' location and department, and connects the form's controls to the Trx_AR_DeferredIncomeTD table.
' Initialising fills the summary grid with the current year's periods, leaving out period 99, and
' then prepares the period, item and dimension lookups. A record code flows through the class: the
' lookup overload of gf_RetrieveRecord turns the selected combination into a code, gf_Validate
' rejects duplicates of that combination, and gf_SaveRecord inserts when the code is empty and
' updates otherwise. Save and delete both write the audit trail before they call the stored
' procedure, so a failed audit write stops the database change. All of it reads the shared
' gCompanyID, gCurrentYear and gTransactionYearType values.
Option Explicit On

Imports DrateTix
Imports FMergeExtension.clsExtended

''' <summary>
''' Data class for the deferred-income form; it relies on shared members of clsData such as
''' gf_ExecuteDataset, UserGroupId and the audit and error helpers.
''' </summary>
Public Class clsTrxARDeferredIncomeTD
    Inherits clsData

#Region "Main.vb"

    ''' <summary>
    ''' The base-class overrides below are empty and return False by default; the form does its work
    ''' through the Overloads versions further down, which take its controls.
    ''' </summary>
    Public Overrides Function gf_DeleteRecord() As Boolean
        'To be overriden
    End Function

    Public Overrides Function gf_IntializeForm() As Boolean
        'To be overriden
    End Function

    Public Overrides Function gf_RetrieveRecord() As DataSet
        'To be overriden
    End Function

    Public Overrides Function gf_SaveRecord() As Boolean
        'To be overriden
    End Function

    Public Overrides Function gf_Validate() As Boolean
        'To be overriden
    End Function

#Region "TrxARDeferredIncomeTD.frm"

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal; for example a'b
    ''' becomes a''b. Every string concatenated into the queries below passes through here.
    ''' </summary>
    Private Function lf_SqlValue(ByVal sValue As String) As String
        Return Replace(sValue, "'", "''")
    End Function

    ''' <summary>
    ''' Fills the summary grid with every record of the current company and year and then sets up
    ''' the entry lookups; returns True on success, while an exception goes to the error handler and
    ''' leaves the default False.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef dgvSummary As FMerge_DataGridView_Ext, ByRef txtYear As FMerge_TextBox, ByRef cboPeriod As FMerge_LookUp, ByRef lblPeriod As Label, ByRef cboItem As FMerge_LookUp, ByRef cboBizSource As FMerge_LookUp, ByRef cboLocation As FMerge_LookUp, ByRef cboDepartment As FMerge_LookUp) As Boolean

        Dim dsSummary As DataSet
        Dim strSQL As String

        Try
            ' Period 99 is excluded because gs_RetrieveBalBF reads it as the previous year's
            ' closing row, not as a normal period. The rows are ordered numerically by month, so 2
            ' sorts before 10, and then by item code.
            strSQL = "SELECT Fin_AR_DeferIncomeTD_Code, B.Code, B.Description, C.Description AS BizSource, D.Description AS Location, " & _
                     "       E.Description AS Department, FiscalMonth" & _
                     " FROM Trx_AR_DeferredIncomeTD A WITH (NOLOCK) INNER JOIN M_AR_AccCode B WITH (NOLOCK) ON" & _
                     "      A.Fin_AR_AccCode = B.Fin_AR_AccCode" & _
                     "      INNER JOIN M_AR_BizSource C WITH (NOLOCK) ON A.Fin_AR_BizSource_Code = C.Fin_AR_BizSource_Code" & _
                     "      INNER JOIN M_AR_Location D WITH (NOLOCK) ON A.Fin_AR_Location_Code = D.Fin_AR_Location_Code" & _
                     "      INNER JOIN M_AR_Department E WITH (NOLOCK) ON A.Fin_AR_Department_Code = E.Fin_AR_Department_Code" & _
                     " WHERE A.CompanyID = '" & lf_SqlValue(gCompanyID) & "' AND FiscalYear = '" & lf_SqlValue(gCurrentYear) & "' AND CAST(FiscalMonth AS int) <> 99 ORDER BY CAST(FiscalMonth AS int), B.Code"

            dsSummary = gf_ExecuteDataset(strSQL)

            With dgvSummary.dgvData
                .DataSource = dsSummary.Tables(0)
                .Refresh()

                ' The record code stays in the table but is hidden, so the form can still read it
                ' from the selected row.
                .Columns("Fin_AR_DeferIncomeTD_Code").Visible = False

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
            ' The grid is bound before the lookups are prepared; an exception in any step skips
            ' everything after it and sends the error to the handler.
            gs_ARTranxInitializePeriod(txtYear, cboPeriod, lblPeriod)
            gs_ARTranxInitializeBizLocDepart(cboBizSource, cboLocation, cboDepartment, True, True)
            gs_ARTranxInitializeARAcc(cboItem, "DeferredIncomeTD")
            Return True
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Shows the closing balance that the selected item and dimension combination brought forward
    ''' into the period. If no earlier row exists, dblBalanceBF keeps its default of 0 and the box
    ''' shows zero.
    ''' </summary>
    Public Sub gs_RetrieveBalBF(ByRef cboItem As FMerge_LookUp, ByRef cboBizSource As FMerge_LookUp, ByRef cboLocation As FMerge_LookUp, ByRef cboDepartment As FMerge_LookUp, ByRef sFiscalMonth As String, ByRef txtBalanceBF As FMerge_NumberBox)
        Dim ds As DataSet
        Dim dblBalanceBF As Double
        Dim strSQL As String
        Dim strPreviousYear As String
        Dim strSQLCondition As String
        Dim strPreviousPeriod As String

        Try
            ds = New DataSet
            strPreviousPeriod = ""
            ' The previous financial year is worked out before the branch because two of the three
            ' query shapes below need it.
            strPreviousYear = retrievePreviousFinancialYear()

            strSQL = "SELECT ClosingBalance FROM Trx_AR_DeferredIncomeTD WITH (NOLOCK)" & _
                     " WHERE CompanyID = '" & lf_SqlValue(gCompanyID) & "' AND" & _
                     " Fin_AR_AccCode = '" & lf_SqlValue(cboItem.Text("Fin_AR_AccCode")) & "' AND" & _
                     "       Fin_AR_BizSource_Code = '" & lf_SqlValue(cboBizSource.Text("Fin_AR_BizSource_Code")) & "' AND" & _
                     "       Fin_AR_Location_Code = '" & lf_SqlValue(cboLocation.Text("Fin_AR_Location_Code")) & "' AND" & _
                     "       Fin_AR_Department_Code = '" & lf_SqlValue(cboDepartment.Text("Fin_AR_Department_Code")) & "'"

            ' Year-based companies always read the previous year's period 99 row. Period-based
            ' companies read that same row only for period 1; for any other period they read the
            ' period before it in the current year.
            If gTransactionYearType = "YEAR" Then
                strSQLCondition = strSQL & " AND FiscalYear = '" & lf_SqlValue(strPreviousYear) & "' AND CAST(FiscalMonth AS INT) = '99'"
            Else
                If sFiscalMonth = "1" Then
                    strSQLCondition = strSQL & " AND FiscalYear = '" & lf_SqlValue(strPreviousYear) & "' AND CAST(FiscalMonth AS INT) = '99'"
                Else
                    ' Worked example: for period "5" the month is converted to a number and 5 - 1
                    ' = 4, so the query reads period 4 of gCurrentYear.
                    strPreviousPeriod = IsDBNumberNothing(sFiscalMonth) - 1
                    strSQLCondition = strSQL & " AND FiscalYear = '" & lf_SqlValue(gCurrentYear) & "' AND CAST(FiscalMonth AS INT) = '" & lf_SqlValue(strPreviousPeriod) & "'"
                End If
            End If

            ds = New DataSet
            ds = gf_ExecuteDataset(strSQLCondition)

            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' Only the first matching row is used. The combination is meant to be
                            ' unique per period, and gf_Validate enforces that.
                            dblBalanceBF = .Rows(0).Item("ClosingBalance")
                        End If
                    End With
                End If
            End With

            ' Any exception in this routine goes to the error handler, and the box keeps whatever
            ' it showed before.
            txtBalanceBF.Text = FormatNumber(dblBalanceBF, False)

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the AR profile exists, the required lookups are filled and no other
    ''' record already uses the same year, period, item and dimensions. Each failure marks the
    ''' offending controls on ErrorProvider and returns False at once.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef ErrorProvider As System.Windows.Forms.ErrorProvider, ByRef sFinCode As String, ByRef cboPeriod As FMerge_LookUp, ByRef cboItem As FMerge_LookUp, ByRef cboBizSource As FMerge_LookUp, ByRef cboLocation As FMerge_LookUp, ByRef cboDepartment As FMerge_LookUp) As Boolean
        Dim ds As DataSet
        Dim strSQL As String

        Try
            gf_Validate = True

            ' Errors from an earlier attempt are cleared first, so only the current failures stay
            ' marked.
            ErrorProvider.Clear()
            ds = New DataSet

            If gf_DetermineIsARProfileExists() = False Then
                gclsError.gf_ErrorHandler("NoARProfile", MessageBoxButtons.OK, MessageBoxIcon.Error, True)
                Return False
            End If

            ' The period is required only when the transaction year type is not "YEAR"; year-based
            ' companies may leave it empty.
            If gTransactionYearType <> "YEAR" Then
                If cboPeriod.Text.Trim = "" Then
                    ErrorProvider.SetError(cboPeriod, resourcesError.GetString("InvARPeriod"))
                    Return False
                End If
            End If

            If cboItem.Text.Trim = "" Then
                ErrorProvider.SetError(cboItem, resourcesError.GetString("InvalidIncomeExpenditureItem"))
                Return False
            End If

            If gf_ARTranxValidatedBizLocDepart(ErrorProvider, cboBizSource, cboLocation, cboDepartment) = False Then
                Return False
            End If

            ' The duplicate check matches on every key column, including the period value taken
            ' from cboPeriod, even when the period was not required above.
            strSQL = "SELECT * FROM Trx_AR_DeferredIncomeTD WITH (NOLOCK)" & _
                     " WHERE CompanyID = '" & lf_SqlValue(gCompanyID) & "' AND" & _
                     " FiscalYear = '" & lf_SqlValue(gCurrentYear) & "' AND" & _
                     "       FiscalMonth = '" & lf_SqlValue(cboPeriod.Text("FiscalMonth")) & "' AND" & _
                     "       Fin_AR_AccCode = '" & lf_SqlValue(cboItem.Text("Fin_AR_AccCode")) & "' AND" & _
                     "       Fin_AR_BizSource_Code = '" & lf_SqlValue(cboBizSource.Text("Fin_AR_BizSource_Code")) & "' AND" & _
                     "       Fin_AR_Location_Code = '" & lf_SqlValue(cboLocation.Text("Fin_AR_Location_Code")) & "' AND" & _
                     "       Fin_AR_Department_Code = '" & lf_SqlValue(cboDepartment.Text("Fin_AR_Department_Code")) & "'"

            ' When an existing record is being edited, its own code is left out, so saving it
            ' unchanged does not count as a duplicate. A new record passes an empty code and is
            ' compared against every row.
            If sFinCode <> "" Then
                strSQL = strSQL & " AND Fin_AR_DeferIncomeTD_Code <> '" & lf_SqlValue(sFinCode) & "'"
            End If
            ds = gf_ExecuteDataset(strSQL)

            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' The period control is marked only for period-based companies,
                            ' matching the rule that it is required only in that mode.
                            If gTransactionYearType <> "YEAR" Then
                                ErrorProvider.SetError(cboPeriod, resourcesError.GetString("InvalidDuplicateRecords"))
                            End If
                            ErrorProvider.SetError(cboItem, resourcesError.GetString("InvalidDuplicateRecords"))
                            ErrorProvider.SetError(cboBizSource, resourcesError.GetString("InvalidDuplicateRecords"))
                            ErrorProvider.SetError(cboLocation, resourcesError.GetString("InvalidDuplicateRecords"))
                            ErrorProvider.SetError(cboDepartment, resourcesError.GetString("InvalidDuplicateRecords"))
                            Return False
                        End If
                    End With
                End If
            End With
        Catch ex As Exception
            ' Unlike the other methods, this one calls the handler with False as its second
            ' argument and reports failure by returning False.
            gclsError.gf_ErrorHandler(ex, False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Deletes one record by its code after logging it to the audit trail. An empty code exits at
    ''' once with the default False, and nothing is logged or deleted.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef sFinCode As String, ByRef sFormName As String) As Boolean

        Dim cmdSQLParameter As System.Data.SqlClient.SqlParameter
        Dim strStoredProcedure As String
        Dim strOldValue As String
        Dim strOldCode As String
        Dim strOldDesc As String
        Dim strFieldLabel As String
        Dim strBizSource As String
        Dim strLocation As String
        Dim strDepartment As String

        Try
            strOldValue = ""
            strOldCode = ""
            strOldDesc = ""
            strFieldLabel = ""
            strBizSource = ""
            strLocation = ""
            strDepartment = ""

            If sFinCode = "" Then
                Exit Function
            End If

            strStoredProcedure = "Finproc_Trx_AR_DeferredIncomeTDDelete"

            'Perform Delete
            cmdSQLParameter = New SqlClient.SqlParameter("@Fin_AR_DeferIncomeTD_Code", SqlDbType.Int)
            ' The code arrives as a string and is assigned to an Int parameter, so it must hold a
            ' whole number or the call below fails.
            cmdSQLParameter.Value = sFinCode

            ' The record's old details are read before deletion so the audit entry can describe
            ' it. Because of the argument order, strOldValue receives the fiscal year, strOldCode
            ' the month, strOldDesc the item code, strFieldLabel the item description, and the
            ' last three receive the dimension descriptions.
            If gf_RetrieveExistingCode(sFinCode, strOldValue, strOldCode, strOldDesc, strFieldLabel, strBizSource, strLocation, strDepartment) = False Then
                Return False
            End If

            ' The audit row is written first. If it fails, the function returns False and the
            ' stored procedure never runs.
            If gf_AuditTrialInsert(sFormName, strBizSource, strLocation, strDepartment, "", "", strOldDesc, strFieldLabel, "", "", strOldValue, strOldCode, "", "Delete", False) = False Then
                Return False
            End If

            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, strStoredProcedure, cmdSQLParameter)

            ' Returns True once the stored procedure call finishes without an exception.
            Return True
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Saves the form's values through an insert procedure when sFinCode is empty, or through an
    ''' update procedure keyed by that code. The mode name is also recorded in the audit trail.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef sFinCode As String, ByRef cboPeriod As FMerge_LookUp, ByRef cboItem As FMerge_LookUp, ByRef cboBizSource As FMerge_LookUp, ByRef cboLocation As FMerge_LookUp, ByRef cboDepartment As FMerge_LookUp, ByRef txtHistoricalAdjustment As FMerge_NumberBox, ByRef txtClosingBalance As FMerge_NumberBox, ByRef sFormName As String) As Boolean
        Dim cmdSQLParameter1 As System.Data.SqlClient.SqlParameter
        Dim cmdSQLParameter2 As System.Data.SqlClient.SqlParameter
        Dim cmdSQLParameter3 As System.Data.SqlClient.SqlParameter
        Dim cmdSQLParameter4 As System.Data.SqlClient.SqlParameter
        Dim cmdSQLParameter5 As System.Data.SqlClient.SqlParameter
        Dim cmdSQLParameter6 As System.Data.SqlClient.SqlParameter
        Dim cmdSQLParameter7 As System.Data.SqlClient.SqlParameter
        Dim cmdSQLParameter8 As System.Data.SqlClient.SqlParameter
        Dim cmdSQLParameter9 As System.Data.SqlClient.SqlParameter
        Dim cmdSQLParameter10 As System.Data.SqlClient.SqlParameter
        Dim strStoredProcedure As String
        Dim strMode As String

        Try
            strMode = ""

            cmdSQLParameter1 = New SqlClient.SqlParameter("@CompanyID", SqlDbType.Int)
            cmdSQLParameter2 = New SqlClient.SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            cmdSQLParameter3 = New SqlClient.SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            cmdSQLParameter4 = New SqlClient.SqlParameter("@Fin_AR_AccCode", SqlDbType.Int)
            cmdSQLParameter5 = New SqlClient.SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.Int)
            cmdSQLParameter6 = New SqlClient.SqlParameter("@Fin_AR_Location_Code", SqlDbType.Int)
            cmdSQLParameter7 = New SqlClient.SqlParameter("@Fin_AR_Department_Code", SqlDbType.Int)
            cmdSQLParameter8 = New SqlClient.SqlParameter("@HistoricalAdjustment", SqlDbType.Decimal)
            cmdSQLParameter9 = New SqlClient.SqlParameter("@ClosingBalance", SqlDbType.Decimal)
            cmdSQLParameter10 = New SqlClient.SqlParameter("@Fin_AR_Trx_ReturnCode", SqlDbType.Int)

            ' An empty code means no record exists yet for this combination, which the lookup
            ' overload of gf_RetrieveRecord reports by clearing the code.
            If sFinCode = "" Then
                strStoredProcedure = "Finproc_Trx_AR_DeferredIncomeTDInsert"

                'Get Last insert ID
                cmdSQLParameter10.Direction = ParameterDirection.Output
                cmdSQLParameter10.Value = ""
                cmdSQLParameter10.Value = 0

                strMode = "Insert"
            Else
                strStoredProcedure = "Finproc_Trx_AR_DeferredIncomeTDUpdate"

                ' On update the tenth parameter is replaced with the record code as an input, so
                ' both procedures receive ten parameters in the same position.
                cmdSQLParameter10 = New SqlClient.SqlParameter("@Fin_AR_DeferIncomeTD_Code", SqlDbType.Int)
                cmdSQLParameter10.Value = sFinCode

                strMode = "Update"
            End If

            'Perform Update / Insert
            cmdSQLParameter1.Value = gCompanyID
            cmdSQLParameter2.Value = gCurrentYear
            ' Key values come from the named columns of each lookup's selected row, not from its
            ' displayed text.
            cmdSQLParameter3.Value = cboPeriod.Text("FiscalMonth")
            cmdSQLParameter4.Value = cboItem.Text("Fin_AR_AccCode")
            cmdSQLParameter5.Value = cboBizSource.Text("Fin_AR_BizSource_Code")
            cmdSQLParameter6.Value = cboLocation.Text("Fin_AR_Location_Code")
            cmdSQLParameter7.Value = cboDepartment.Text("Fin_AR_Department_Code")
            ' Both amounts pass through IsDBNumberNull before they are assigned to the Decimal
            ' parameters, so an empty or non-numeric box is not passed to them directly.
            cmdSQLParameter8.Value = IsDBNumberNull(txtHistoricalAdjustment.Text)
            cmdSQLParameter9.Value = IsDBNumberNull(txtClosingBalance.Text)

            ' Audit Log
            If gf_AuditTrialInsert(sFormName, cboBizSource.Text, cboLocation.Text, cboDepartment.Text, "", "", cboItem.Text("Code"), cboItem.Text, "", "", gCurrentYear, cmdSQLParameter3.Value, "", strMode, False) = False Then
                Return False
            End If

            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, strStoredProcedure, cmdSQLParameter1, cmdSQLParameter2, cmdSQLParameter3, cmdSQLParameter4, cmdSQLParameter5, cmdSQLParameter6, cmdSQLParameter7, cmdSQLParameter8, cmdSQLParameter9, cmdSQLParameter10)
            Return True
        Catch ex As Exception
            gf_SaveRecord = False
            gclsError.gf_ErrorHandler(ex, True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads the year, period, item code and description, and the three dimension descriptions for
    ''' one record of the current company, and returns them through the ByRef arguments. When no row
    ''' matches, the arguments keep what the caller passed and the result is still True.
    ''' </summary>
    Private Function gf_RetrieveExistingCode(ByRef sFinCode As String, ByRef sFiscalYear As String, ByRef sFiscalMonth As String, ByRef sCode As String, ByRef sDescription As String, ByRef sBizSource As String, ByRef sLocation As String, ByRef sDepartment As String) As Boolean

        Dim ds As DataSet
        Dim strSQL As String

        Try
            ds = New DataSet

            strSQL = "SELECT FiscalYear, FiscalMonth, B.Code, B.Description, C.Description AS BizSource, D.Description AS Location, " & _
                     "       E.Description AS Department" & _
                     " FROM Trx_AR_DeferredIncomeTD A WITH (NOLOCK) INNER JOIN M_AR_AccCode B WITH (NOLOCK) ON" & _
                     "      A.Fin_AR_AccCode = B.Fin_AR_AccCode" & _
                     "      INNER JOIN M_AR_BizSource C WITH (NOLOCK) ON A.Fin_AR_BizSource_Code = C.Fin_AR_BizSource_Code" & _
                     "      INNER JOIN M_AR_Location D WITH (NOLOCK) ON A.Fin_AR_Location_Code = D.Fin_AR_Location_Code" & _
                     "      INNER JOIN M_AR_Department E WITH (NOLOCK) ON A.Fin_AR_Department_Code = E.Fin_AR_Department_Code" & _
                     " WHERE A.CompanyID = '" & lf_SqlValue(gCompanyID) & "' AND Fin_AR_DeferIncomeTD_Code = '" & lf_SqlValue(sFinCode) & "'"


            ds = gf_ExecuteDataset(strSQL)

            With ds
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
            Return True
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Loads a stored record into the entry controls by code. The lookups are selected by ID
    ''' through ReturnID, and the two amounts are formatted into the number boxes. When no row
    ''' matches, the controls are left unchanged and True is still returned.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, ByRef cboPeriod As FMerge_LookUp, ByRef cboItem As FMerge_LookUp, ByRef cboBizSource As FMerge_LookUp, ByRef cboLocation As FMerge_LookUp, ByRef cboDepartment As FMerge_LookUp, ByRef txtHistoricalAdjustment As FMerge_NumberBox, ByRef txtClosingBalance As FMerge_NumberBox) As Boolean
        Dim ds As DataSet
        Dim strSQL As String

        Try
            ds = New DataSet
            strSQL = "SELECT FiscalMonth, Fin_AR_AccCode, Fin_AR_BizSource_Code, Fin_AR_Location_Code, Fin_AR_Department_Code, HistoricalAdjustment, " & _
                     "       ClosingBalance" & _
                     " FROM Trx_AR_DeferredIncomeTD WITH (NOLOCK)" & _
                     " WHERE Fin_AR_DeferIncomeTD_Code = '" & lf_SqlValue(sFinCode) & "'"

            ds = gf_ExecuteDataset(strSQL)

            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' Each value passes through IsDBStrNull before ReturnID, which selects
                            ' the lookup row whose named column matches it.
                            cboPeriod.ReturnID(IsDBStrNull(.Rows(0).Item("FiscalMonth")), "FiscalMonth")
                            cboItem.ReturnID(IsDBStrNull(.Rows(0).Item("Fin_AR_AccCode")), "Fin_AR_AccCode")
                            cboBizSource.ReturnID(IsDBStrNull(.Rows(0).Item("Fin_AR_BizSource_Code")), "Fin_AR_BizSource_Code")
                            cboLocation.ReturnID(IsDBStrNull(.Rows(0).Item("Fin_AR_Location_Code")), "Fin_AR_Location_Code")
                            cboDepartment.ReturnID(IsDBStrNull(.Rows(0).Item("Fin_AR_Department_Code")), "Fin_AR_Department_Code")

                            txtHistoricalAdjustment.Text = FormatNumber(IsDBNumberNull(.Rows(0).Item("HistoricalAdjustment")), False)
                            txtClosingBalance.Text = FormatNumber(IsDBNumberNull(.Rows(0).Item("ClosingBalance")), False)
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
    ''' Finds the code of the record matching the current company and year, the given period and the
    ''' selected item and dimensions, and returns it through sFinCode. An empty result tells
    ''' gf_SaveRecord to insert a new record.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, ByRef sFiscalMonth As String, ByRef cboItem As FMerge_LookUp, ByRef cboBizSource As FMerge_LookUp, ByRef cboLocation As FMerge_LookUp, ByRef cboDepartment As FMerge_LookUp) As Boolean
        Dim ds As DataSet
        Dim strSQL As String

        Try
            gf_RetrieveRecord = True
            ds = New DataSet
            ' The code is cleared before the query, so a previous value cannot survive when no
            ' record matches.
            sFinCode = ""

            strSQL = "SELECT Fin_AR_DeferIncomeTD_Code" & _
                     " FROM Trx_AR_DeferredIncomeTD WITH (NOLOCK)" & _
                     " WHERE CompanyID = '" & lf_SqlValue(gCompanyID) & "' AND" & _
                     " FiscalYear = '" & lf_SqlValue(gCurrentYear) & "' AND" & _
                     "       FiscalMonth = '" & lf_SqlValue(sFiscalMonth) & "' AND" & _
                     " Fin_AR_AccCode = '" & lf_SqlValue(cboItem.Text("Fin_AR_AccCode")) & "' AND" & _
                     "       Fin_AR_BizSource_Code = '" & lf_SqlValue(cboBizSource.Text("Fin_AR_BizSource_Code")) & "' AND" & _
                     "       Fin_AR_Location_Code = '" & lf_SqlValue(cboLocation.Text("Fin_AR_Location_Code")) & "' AND" & _
                     "       Fin_AR_Department_Code = '" & lf_SqlValue(cboDepartment.Text("Fin_AR_Department_Code")) & "'"

            ds = gf_ExecuteDataset(strSQL)

            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            sFinCode = .Rows(0).Item("Fin_AR_DeferIncomeTD_Code")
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
    ''' Checks whether the current user group may save (blnIsSave True) or delete (False) on the
    ''' form checked under the name "MultiIncomeExp". Both branches send the group ID as a string
    ''' and convert the returned string back into UserGroupId with CInt, which throws if it is not
    ''' numeric.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean
        Dim strFormName As String
        Dim strGroupID As String

        Try
            gf_ValidateUserSecurities = True

            If blnIsSave = True Then
                strFormName = "MultiIncomeExp"
                strGroupID = CStr(clsData.UserGroupId)

                gf_ValidateUserSecurities = clsData.gf_ValidateAllowSaveForm(strFormName, strGroupID)
                clsData.UserGroupId = CInt(strGroupID)
            Else
                ' In the delete branch the variable names are swapped: strGroupID holds the form
                ' name and strFormName holds the group ID, and both are passed to
                ' gf_ValidateAllowDeleteForm in that order.
                strGroupID = "MultiIncomeExp"
                strFormName = CStr(clsData.UserGroupId)

                gf_ValidateUserSecurities = clsData.gf_ValidateAllowDeleteForm(strGroupID, strFormName)
                clsData.UserGroupId = CInt(strFormName)
            End If
        Catch ex As Exception
            ' Any exception, including a failed CInt conversion, is reported to the handler and
            ' denies the permission by returning False.
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False
        End Try
    End Function
#End Region

#End Region

End Class
