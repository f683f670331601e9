' Keeps rows of Trx_AR_ExpenditureUnrealizedGain in step with a Windows form: it fills a summary
' grid and the lookups, validates input and rejects duplicates, saves and deletes through stored
' procedures, and loads one row back into the controls. Every query is scoped by the globals
' gCompanyID and gCurrentYear, and gTransactionYearType decides whether a period is needed and
' where the brought-forward balance comes from. Save and delete each write an audit-trail entry
' first and stop if that returns False, so no write happens without its audit entry. The
' parameterless clsData overrides do nothing; the work is in the Overloads versions that take the
' form's controls.
Imports DrateTix
Public Class clsTrxARExpenditureUnrealizedGain
    Inherits clsData
#Region "Override Function"
    ''' <summary>
    ''' These overrides have no body, so the Boolean ones return False and gf_RetrieveRecord returns
    ''' Nothing; the form's work goes through the overloads below.
    ''' </summary>
    Public Overrides Function gf_IntializeForm() As Boolean
    End Function
    Public Overrides Function gf_Validate() As Boolean

    End Function
    Public Overrides Function gf_DeleteRecord() As Boolean
    End Function
    Public Overrides Function gf_SaveRecord() As Boolean
    End Function
    Public Overrides Function gf_RetrieveRecord() As DataSet
        Return Nothing
    End Function
#End Region

    ''' <summary>
    ''' Binds every non-closing row of the current company and year to the summary grid, sorted by
    ''' period and then item code, and then sets up the period, business source, location,
    ''' department and item lookups. The result is True only when every step finishes; any exception
    ''' leaves it at its default False after the handler reports it.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef dgvSummary As FMerge_DataGridView_Ext, ByRef txtYear As FMerge_TextBox, ByRef cboPeriod As FMerge_LookUp, ByRef lblPeriod As Label, ByRef cboItem As FMerge_LookUp, ByRef cboBizSource As FMerge_LookUp, _
                                         ByRef cboLocation As FMerge_LookUp, ByRef cboDepartment As FMerge_LookUp) As Boolean
        Try
            Dim dtData As DataSet
            Dim sSQL As String

            ' FiscalMonth 99 rows are left out of the grid; gs_RetrieveBalBF reads the previous
            ' year's 99 row as an opening balance. CAST to int makes the sort numeric, so period 2
            ' comes before 10. The inner joins drop any row whose item, source, location or
            ' department code has no master record.
            sSQL = "SELECT Fin_AR_ExpenditureUnrealGain_Code, B.Code, B.Description, C.Description AS BizSource, D.Description AS Location, " & _
                   "       E.Description AS Department, FiscalMonth FROM Trx_AR_ExpenditureUnrealizedGain A WITH (NOLOCK) " & _
                   "INNER JOIN M_AR_AccCode B WITH (NOLOCK) ON " & _
                   "     A.Fin_AR_AccCode = B.Fin_AR_AccCode " & _
                   "     INNER JOIN M_AR_BizSource C WITH (NOLOCK) ON A.Fin_AR_BizSource_Code = C.Fin_AR_BizSource_Code " & _
                   "     INNER JOIN M_AR_Location D WITH (NOLOCK) ON A.Fin_AR_Location_Code = D.Fin_AR_Location_Code " & _
                   "     INNER JOIN M_AR_Department E WITH (NOLOCK) ON A.Fin_AR_Department_Code = E.Fin_AR_Department_Code " & _
                   "WHERE A.CompanyID = '" & lf_SqlText(CStr(gCompanyID)) & "' AND FiscalYear = '" & lf_SqlText(CStr(gCurrentYear)) & "' " & _
                   "AND CAST(FiscalMonth AS int) <> 99 ORDER BY CAST(FiscalMonth AS int), B.Code " & vbTab & " "

            dtData = clsConnection.gf_ExecuteDataset(sSQL)

            With dgvSummary.dgvData
                ' Only the first table of the result is shown. The column lookups below use the
                ' SELECT aliases, so renaming a column in the query without changing these lines
                ' raises an error that ends in the Catch.
                .DataSource = dtData.Tables(0)
                .Refresh()
                ' The key column stays in the bound table even though it is hidden.
                .Columns("Fin_AR_ExpenditureUnrealGain_Code").Visible = False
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

            ' The shared helpers fill the lookups from the same controls the form later reads in
            ' gf_Validate and gf_SaveRecord.
            clsARExtended.gs_ARTranxInitializePeriod(txtYear, cboPeriod, lblPeriod)
            clsARExtended.gs_ARTranxInitializeBizLocDepart(cboBizSource, cboLocation, cboDepartment, True, True)

            clsARExtended.gs_ARTranxInitializeARAcc(cboItem, "ExpendUnrealGainTD")
            ' Set only after the grid and all lookups are ready.
            gf_IntializeForm = True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Fills txtBalanceBF with the closing balance of the period before sFiscalMonth, for the
    ''' chosen item, business source, location and department. With no matching row the box shows
    ''' zero, since dBalanceBF starts at 0. On an error the box is cleared and the error is reported.
    ''' </summary>
    Public Sub gs_RetrieveBalBF(ByRef cboItem As FMerge_LookUp, ByRef cboBizSource As FMerge_LookUp, ByRef cboLocation As FMerge_LookUp, ByRef cboDepartment As FMerge_LookUp, ByRef sFiscalMonth As String, ByRef txtBalanceBF As FMerge_NumberBox)

        Dim dsData As New DataSet
        Dim sSQL, sPrevFiscalYear, sPrevPeriod As String
        Dim dBalanceBF As Double
        Try
            sPrevPeriod = ""
            ' The previous financial year is fetched on every call but used only when the
            ' brought-forward row lies in that year.
            sPrevFiscalYear = clsExtended.retrievePreviousFinancialYear()

            ' Base filter on company and the four codes read from each lookup's own key column;
            ' the year and month conditions are added below depending on the transaction mode.
            sSQL = "SELECT ClosingBalance FROM Trx_AR_ExpenditureUnrealizedGain WITH (NOLOCK) " & _
                   "WHERE CompanyID = '" & lf_SqlText(CStr(gCompanyID)) & "' AND Fin_AR_AccCode = '" & lf_SqlText(CStr(cboItem.Text("Fin_AR_AccCode"))) & "' AND " & _
                   "      Fin_AR_BizSource_Code = '" & lf_SqlText(CStr(cboBizSource.Text("Fin_AR_BizSource_Code"))) & "' AND " & _
                   "      Fin_AR_Location_Code = '" & lf_SqlText(CStr(cboLocation.Text("Fin_AR_Location_Code"))) & "' AND " & _
                   "      Fin_AR_Department_Code = '" & lf_SqlText(CStr(cboDepartment.Text("Fin_AR_Department_Code"))) & "'"

            ' Example: in YEAR mode the closing row (month 99) of the previous year is read. In
            ' period mode with sFiscalMonth "1" the previous year's 99 row is also read; with "5"
            ' month 4 of the current year is read.
            If gTransactionYearType = "YEAR" Then
                sPrevPeriod = sSQL & " AND FiscalYear = '" & lf_SqlText(CStr(sPrevFiscalYear)) & "' AND CAST(FiscalMonth AS INT) = '99'"
            Else
                If sFiscalMonth = "1" Then
                    sPrevPeriod = sSQL & " AND FiscalYear = '" & lf_SqlText(CStr(sPrevFiscalYear)) & "' AND CAST(FiscalMonth AS INT) = '99'"
                Else
                    ' sPrevPeriod first holds the prior month number, e.g. 5 - 1 = 4, and the next
                    ' line turns it into the full query text, so these two lines must stay in this
                    ' order.
                    sPrevPeriod = clsExtended.IsDBNumberNothing(sFiscalMonth) - 1
                    sPrevPeriod = sSQL & " AND FiscalYear = '" & lf_SqlText(CStr(gCurrentYear)) & "' AND CAST(FiscalMonth AS INT) = '" & lf_SqlText(CStr(sPrevPeriod)) & "'"
                End If
            End If


            ' The query run is the one in sPrevPeriod; sSQL alone has no year or month filter.
            dsData = clsConnection.gf_ExecuteDataset(sPrevPeriod)
            With dsData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' Only the first matching row is used. A NULL ClosingBalance is read
                            ' as zero.
                            dBalanceBF = clsExtended.IsDBNumberNull(.Rows(0).Item("ClosingBalance")) 'call back value from target fiscal year
                        End If
                    End With
                End If

            End With
            txtBalanceBF.Text = clsExtended.FormatNumber(dBalanceBF, False)
        Catch ex As Exception
            txtBalanceBF.Text = ""
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Sub
    ''' <summary>
    ''' Checks in a fixed order and stops at the first failure: AR profile exists, period chosen
    ''' (period mode only), item chosen, business source, location and department valid, and finally
    ''' no other record with the same year, month, item, source, location and department. Field
    ''' errors are shown through ErrorProvider; a missing profile is reported through the error
    ''' handler instead. Returns True only when every check passes.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef ErrorProvider As ErrorProvider, ByRef sFinCode As String, ByRef cboPeriod As FMerge_LookUp, ByRef cboItem As FMerge_LookUp, ByRef cboBizSource As FMerge_LookUp, _
                                ByRef cboLocation As FMerge_LookUp, ByRef cboDepartment As FMerge_LookUp) As Boolean
        Dim sSQL As String
        Dim dtData As DataSet
        Try
            gf_Validate = True
            ' Clears marks left by an earlier run so only the current failure is shown.
            ErrorProvider.Clear()
            dtData = New DataSet

            If clsExtended.gf_DetermineIsARProfileExists() = False Then
                gclsError.gf_ErrorHandler("NoARProfile", MessageBoxButtons.OK, MessageBoxIcon.Error, True)
                gf_Validate = False
                Exit Function
            End If

            ' In YEAR mode the period lookup may stay empty.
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

            ' The helper marks its own errors on the ErrorProvider; this method only stops.
            If clsARExtended.gf_ARTranxValidatedBizLocDepart(ErrorProvider, cboBizSource, cboLocation, cboDepartment) = False Then
                gf_Validate = False
                Exit Function
            End If
            ' Duplicate test over the full key of the current company and year.
            sSQL = "SELECT * FROM Trx_AR_ExpenditureUnrealizedGain WITH (NOLOCK) WHERE CompanyID = '" & lf_SqlText(CStr(gCompanyID)) & "' AND FiscalYear = '" & lf_SqlText(CStr(gCurrentYear)) & "' AND " & _
             "      FiscalMonth = '" & lf_SqlText(CStr(cboPeriod.Text("FiscalMonth"))) & "' AND " & _
             "      Fin_AR_AccCode = '" & lf_SqlText(CStr(cboItem.Text("Fin_AR_AccCode"))) & "' AND " & _
             "      Fin_AR_BizSource_Code = '" & lf_SqlText(CStr(cboBizSource.Text("Fin_AR_BizSource_Code"))) & "' AND " & _
             "      Fin_AR_Location_Code = '" & lf_SqlText(CStr(cboLocation.Text("Fin_AR_Location_Code"))) & "' AND " & _
             "      Fin_AR_Department_Code = '" & lf_SqlText(CStr(cboDepartment.Text("Fin_AR_Department_Code"))) & "'"

            ' Example: when editing record 15, row 15 is excluded, so saving it with unchanged
            ' keys passes; for a new record sFinCode is "" and all rows count.
            If sFinCode <> "" Then
                sSQL = sSQL & " AND Fin_AR_ExpenditureUnrealGain_Code <> '" & lf_SqlText(CStr(sFinCode)) & "'"
            End If
            dtData = clsConnection.gf_ExecuteDataset(sSQL)
            With dtData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            'Purpose : Invalid FiscalMonth when year transaction type
                            If gTransactionYearType <> "YEAR" Then
                                ' Every key field is marked so the user sees which combination
                                ' clashes.
                                ErrorProvider.SetError(cboPeriod, clsError.resourcesError.GetString("InvalidDuplicateRecords"))
                            End If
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
            ' The error is reported and validation fails, so the caller should not go on to save.
            gclsError.gf_ErrorHandler(ex, False)
            gf_Validate = False
        End Try
    End Function
    ''' <summary>
    ''' Deletes one record by its code. An empty code returns the default False at once. The
    ''' record's names are read before the delete because the row must still exist to fill the audit
    ''' entry; if the audit insert returns False nothing is deleted.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef sFinCode As String, ByRef sFormName As String) As Boolean
        Dim sSPProcedure, sFiscalYear, sFiscalMonth, sCode, sDescription, sBizSource, sLocation, sDepartment As String
        Dim sparameters As SqlClient.SqlParameter 'Base on Parameters setup in table
        Try
            ' Start empty so the audit entry gets blanks for any value gf_RetrieveExistingCode
            ' cannot find.
            sFiscalYear = ""
            sFiscalMonth = ""
            sBizSource = ""
            sLocation = ""
            sDepartment = ""
            sCode = ""
            sDescription = ""
            'Validation

            If sFinCode = "" Then Exit Function
            sSPProcedure = "Finproc_Trx_AR_ExpenditureUnrealizedGainDelete"
            sparameters = New SqlClient.SqlParameter("@Fin_AR_ExpenditureUnrealGain_Code", SqlDbType.Int)
            ' The code arrives as a string and goes into an Int parameter; it is converted when
            ' the procedure runs, and text that is not a number fails there and reaches the Catch.
            sparameters.Value = sFinCode

            ' Its result is ignored; the helper rethrows errors, so a failure here lands in this
            ' method's Catch before anything is deleted.
            gf_RetrieveExistingCode(sFinCode, sFiscalYear, sFiscalMonth, sCode, sDescription, sBizSource, sLocation, sDepartment)
            If clsExtended.gf_AuditTrialInsert(sFormName, sBizSource, sLocation, sDepartment, "", "", sCode, sDescription, "", "", sFiscalYear, sFiscalMonth, "", "Delete", False) = False Then
                gf_DeleteRecord = False
                Exit Function
            End If

            ' The procedure's outcome is not checked; success means only that no exception was
            ' raised.
            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSPProcedure, sparameters)
            gf_DeleteRecord = True
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_DeleteRecord = False
        End Try
    End Function
    ''' <summary>
    ''' Inserts when sFinCode is empty and updates otherwise, through the matching stored procedure.
    ''' Parameters are filled from the lookups' key columns and the two number boxes, the audit
    ''' entry is written with Insert or Update, and only if that succeeds is the procedure run. Call
    ''' gf_Validate first; this method does no checking of its own.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef sFinCode As String, ByRef cboPeriod As FMerge_LookUp, ByRef cboItem As FMerge_LookUp, ByRef cboBizSource As FMerge_LookUp, ByRef cboLocation As FMerge_LookUp, ByRef cboDepartment As FMerge_LookUp, _
                                  ByRef txtHistoricalAdjustment As FMerge_NumberBox, ByRef txtClosingBalance As FMerge_NumberBox, ByRef sFormName As String) As Boolean
        Dim sSPProcedure, sEntryType As String
        Dim scompanyId As SqlClient.SqlParameter
        Dim sintFiscalYear As SqlClient.SqlParameter
        Dim sFiscalMonth As SqlClient.SqlParameter
        Dim sFin_AR_AccCode As SqlClient.SqlParameter
        Dim sFin_AR_BizSource_Code As SqlClient.SqlParameter
        Dim sFin_AR_Location_Code As SqlClient.SqlParameter
        Dim sFin_AR_Department_Code As SqlClient.SqlParameter
        Dim sHistoricalAdjustment As SqlClient.SqlParameter
        Dim sClosingBalance As SqlClient.SqlParameter
        Dim sFin_AR_Trx_ReturnCode As SqlClient.SqlParameter
        Try

            sEntryType = ""

            scompanyId = New SqlClient.SqlParameter("@CompanyID", SqlDbType.Int)
            sintFiscalYear = New SqlClient.SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            sFiscalMonth = New SqlClient.SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            sFin_AR_AccCode = New SqlClient.SqlParameter("@Fin_AR_AccCode", SqlDbType.Int)
            sFin_AR_BizSource_Code = New SqlClient.SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.Int)
            sFin_AR_Location_Code = New SqlClient.SqlParameter("@Fin_AR_Location_Code", SqlDbType.Int)
            sFin_AR_Department_Code = New SqlClient.SqlParameter("@Fin_AR_Department_Code", SqlDbType.Int)
            sHistoricalAdjustment = New SqlClient.SqlParameter("@HistoricalAdjustment", SqlDbType.Decimal)
            sClosingBalance = New SqlClient.SqlParameter("@ClosingBalance", SqlDbType.Decimal)
            sFin_AR_Trx_ReturnCode = New SqlClient.SqlParameter("@Fin_AR_Trx_ReturnCode", SqlDbType.Int)

            ' In insert mode the last parameter is the output @Fin_AR_Trx_ReturnCode; in update
            ' mode the same variable is replaced by @Fin_AR_ExpenditureUnrealGain_Code carrying
            ' the existing code, so the call below passes the same ten parameters either way.
            If sFinCode = "" Then 'Add New
                sSPProcedure = "Finproc_Trx_AR_ExpenditureUnrealizedGainInsert"
                'Add Output Parameters
                sFin_AR_Trx_ReturnCode.Direction = ParameterDirection.Output
                ' The second assignment wins, so the output parameter starts at 0.
                sFin_AR_Trx_ReturnCode.Value = ""
                sFin_AR_Trx_ReturnCode.Value = 0

                sEntryType = "Insert"
            Else 'Update Information
                sSPProcedure = "Finproc_Trx_AR_ExpenditureUnrealizedGainUpdate"
                sFin_AR_Trx_ReturnCode = New SqlClient.SqlParameter("@Fin_AR_ExpenditureUnrealGain_Code", SqlDbType.Int)
                sFin_AR_Trx_ReturnCode.Value = sFinCode
                sEntryType = "Update"
            End If

            scompanyId.Value = gCompanyID
            sintFiscalYear.Value = CStr(gCurrentYear)
            ' Text with a column name gives the selected row's code, while plain Text gives the
            ' shown text that goes into the audit entry.
            sFiscalMonth.Value = CStr(cboPeriod.Text("FiscalMonth"))
            sFin_AR_AccCode.Value = cboItem.Text("Fin_AR_AccCode")
            sFin_AR_BizSource_Code.Value = cboBizSource.Text("Fin_AR_BizSource_Code")
            sFin_AR_Location_Code.Value = cboLocation.Text("Fin_AR_Location_Code")
            sFin_AR_Department_Code.Value = cboDepartment.Text("Fin_AR_Department_Code")
            sHistoricalAdjustment.Value = clsExtended.IsDBNumberNull(txtHistoricalAdjustment.Text)
            sClosingBalance.Value = clsExtended.IsDBNumberNull(txtClosingBalance.Text)

            ' The audit entry takes the shown names of the lookups and the item's code and
            ' description, with the fiscal month as passed to the procedure; a False result stops
            ' the save before any write.
            If clsExtended.gf_AuditTrialInsert(sFormName, cboBizSource.Text, cboLocation.Text, cboDepartment.Text, "", "", cboItem.Text("Code"), cboItem.Text, "", "", _
                                    gCurrentYear, sFiscalMonth.Value, "", sEntryType, False) = False Then
                gf_SaveRecord = False
                Exit Function
            End If

            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSPProcedure, scompanyId, sintFiscalYear, sFiscalMonth, sFin_AR_AccCode, sFin_AR_BizSource_Code, sFin_AR_Location_Code, sFin_AR_Department_Code, sHistoricalAdjustment, sClosingBalance, sFin_AR_Trx_ReturnCode)
            ' True means the procedure call returned without an exception.
            gf_SaveRecord = True
        Catch ex As Exception
            gf_SaveRecord = False
            gclsError.gf_ErrorHandler(ex, True)
            gf_SaveRecord = False
        End Try
    End Function
    ''' <summary>
    ''' Reads the year, period and display names of one record for the audit trail. On a missing row
    ''' the ByRef arguments keep their incoming values; an error is passed on to the caller. The
    ''' function result is never set.
    ''' </summary>
    Private Function gf_RetrieveExistingCode(ByRef sFinCode As String, ByRef sFiscalYear As String, ByRef sFiscalMonth As String, ByRef sCode As String, ByRef sDescription As String, ByRef sBizSource As String, ByRef sLocation As String, ByRef sDepartment As String) As Boolean
        Dim dsData As DataSet
        Dim sSQL As String
        Try
            dsData = New DataSet
            ' Joins the master tables so the audit entry holds descriptions rather than codes; a
            ' missing master row means no row is found.
            sSQL = "SELECT FiscalYear, FiscalMonth, B.Code, B.Description, C.Description AS BizSource, D.Description AS Location, " & _
                   "       E.Description AS Department FROM Trx_AR_ExpenditureUnrealizedGain A WITH (NOLOCK) " & _
                   "INNER JOIN M_AR_AccCode B WITH (NOLOCK) ON " & _
                   "     A.Fin_AR_AccCode = B.Fin_AR_AccCode " & _
                   "     INNER JOIN M_AR_BizSource C WITH (NOLOCK) ON A.Fin_AR_BizSource_Code = C.Fin_AR_BizSource_Code " & _
                   "     INNER JOIN M_AR_Location D WITH (NOLOCK) ON A.Fin_AR_Location_Code = D.Fin_AR_Location_Code " & _
                   "     INNER JOIN M_AR_Department E WITH (NOLOCK) ON A.Fin_AR_Department_Code = E.Fin_AR_Department_Code " & _
                   "WHERE A.CompanyID = '" & lf_SqlText(CStr(gCompanyID)) & "' AND Fin_AR_ExpenditureUnrealGain_Code = '" & lf_SqlText(sFinCode) & "'"
            dsData = clsConnection.gf_ExecuteDataset(sSQL)
            With dsData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' A NULL in any column fails its assignment, and the error goes to
                            ' the caller.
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
    ''' <summary>
    ''' Loads one record into the form's controls by its code. The query filters on the code alone,
    ''' with no company or year condition. Each lookup is set through ReturnID with the stored code
    ''' and its key column, and both amounts are formatted for the number boxes. When no row matches
    ''' the controls keep their values and the result is still True.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, ByRef cboPeriod As FMerge_LookUp, ByRef cboItem As FMerge_LookUp, ByRef cboBizSource As FMerge_LookUp, ByRef cboLocation As FMerge_LookUp, ByRef cboDepartment As FMerge_LookUp, _
                                         ByRef txtHistoricalAdjustment As FMerge_NumberBox, ByRef txtClosingBalance As FMerge_NumberBox) As Boolean
        Dim dsData As DataSet
        Dim sSQL As String
        Try
            dsData = New DataSet
            sSQL = "SELECT FiscalMonth, Fin_AR_AccCode, Fin_AR_BizSource_Code, Fin_AR_Location_Code, Fin_AR_Department_Code, HistoricalAdjustment, " & _
                   "       ClosingBalance FROM Trx_AR_ExpenditureUnrealizedGain WITH (NOLOCK) WHERE Fin_AR_ExpenditureUnrealGain_Code = '" & lf_SqlText(CStr(sFinCode)) & "'"
            dsData = clsConnection.gf_ExecuteDataset(sSQL)
            With dsData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            cboPeriod.ReturnID(clsExtended.IsDBStrNull(.Rows(0).Item("FiscalMonth")), "FiscalMonth")
                            cboItem.ReturnID(clsExtended.IsDBStrNull(.Rows(0).Item("Fin_AR_AccCode")), "Fin_AR_AccCode")
                            cboBizSource.ReturnID(clsExtended.IsDBStrNull(.Rows(0).Item("Fin_AR_BizSource_Code")), "Fin_AR_BizSource_Code")
                            cboLocation.ReturnID(clsExtended.IsDBStrNull(.Rows(0).Item("Fin_AR_Location_Code")), "Fin_AR_Location_Code")
                            cboDepartment.ReturnID(clsExtended.IsDBStrNull(.Rows(0).Item("Fin_AR_Department_Code")), "Fin_AR_Department_Code")
                            ' A NULL amount is read as zero before formatting.
                            txtHistoricalAdjustment.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(.Rows(0).Item("HistoricalAdjustment")), False)
                            txtClosingBalance.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(.Rows(0).Item("ClosingBalance")), False)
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
    ''' Finds the code of the record matching the given month and the four lookup selections in the
    ''' current company and year, and returns it through sFinCode. sFinCode is reset to "" first, so
    ''' with no match it stays empty and gf_SaveRecord treats the next save as an insert. Example:
    ''' month "3" with a new item combination gives ""; an existing one gives its code as text.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, ByRef sFiscalMonth As String, ByRef cboItem As FMerge_LookUp, ByRef cboBizSource As FMerge_LookUp, ByRef cboLocation As FMerge_LookUp, ByRef cboDepartment As FMerge_LookUp) As Boolean
        Dim dsData As DataSet
        Dim sSQL As String
        Try
            gf_RetrieveRecord = True
            dsData = New DataSet
            sFinCode = ""
            sSQL = "SELECT Fin_AR_ExpenditureUnrealGain_Code FROM Trx_AR_ExpenditureUnrealizedGain WITH (NOLOCK) WHERE CompanyID = '" & lf_SqlText(CStr(gCompanyID)) & "' AND FiscalYear = '" & lf_SqlText(CStr(gCurrentYear)) & "' AND " & _
                   "      FiscalMonth = '" & lf_SqlText(CStr(sFiscalMonth)) & "' AND " & _
                   "Fin_AR_AccCode = '" & lf_SqlText(CStr(cboItem.Text("Fin_AR_AccCode"))) & "' AND " & _
                   "      Fin_AR_BizSource_Code = '" & lf_SqlText(CStr(cboBizSource.Text("Fin_AR_BizSource_Code"))) & "' AND " & _
                   "      Fin_AR_Location_Code = '" & lf_SqlText(CStr(cboLocation.Text("Fin_AR_Location_Code"))) & "' AND " & _
                   "      Fin_AR_Department_Code = '" & lf_SqlText(CStr(cboDepartment.Text("Fin_AR_Department_Code"))) & "'"

            dsData = clsConnection.gf_ExecuteDataset(sSQL)
            With dsData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' Only the first match is used; gf_Validate keeps a second record with
                            ' the same key from being saved.
                            sFinCode = CStr(.Rows(0).Item("Fin_AR_ExpenditureUnrealGain_Code"))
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
    ''' Checks the current UserGroupId's rights on the MultiIncomeExp form key: save rights when
    ''' blnIsSave is True, delete rights otherwise. An exception is reported and gives False.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean
        Try
            gf_ValidateUserSecurities = True
            'Check User Security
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
    ''' <summary>
    ''' Doubles each single quote so the value stays inside the quoted SQL literal, e.g. it's
    ''' becomes it''s; Nothing gives "".
    ''' </summary>
    Private Shared Function lf_SqlText(ByVal sValue As String) As String
        If sValue Is Nothing Then Return ""
        Return sValue.Replace("'", "''")
    End Function
End Class
