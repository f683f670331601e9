' Loads, checks, saves and deletes exempted pioneer income records, one per company, fiscal year,
' period and business source, and fills the entry screen's controls with them. The screen's
' controls are passed in by reference; the global company ID and current year limit most of the
' queries. A screen first prepares the grid and lookups, then turns the chosen period and business
' source into a record code. It then loads the saved amounts and the computed adjusted income,
' validates the entries, and saves or deletes. Save and delete each write an audit trail entry
' before they touch the table.
Option Explicit On
Public Class clsTrxARExemPioneerIn
    Inherits clsData

    ''' <summary>
    ''' The base-class overrides here do no work; the screen uses the overloads further down, which
    ''' take its controls as arguments.
    ''' </summary>
    Public Overrides Function gf_DeleteRecord() As Boolean
    End Function

    Public Overrides Function gf_IntializeForm() As Boolean
    End Function

    Public Overrides Function gf_RetrieveRecord() As DataSet
        Return Nothing
    End Function

    Public Overrides Function gf_SaveRecord() As Boolean
    End Function

    Public Overrides Function gf_Validate() As Boolean
    End Function

    ''' <summary>
    ''' Initialize Form
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef dgvSummary As DrateTix.FMerge_DataGridView_Ext, ByRef txtYear As DrateTix.FMerge_TextBox, ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                     ByRef lblPeriod As Label, ByRef cboBizSource As DrateTix.FMerge_LookUp) As Boolean
        Try
            Dim sBizSourceCode As String = ""

            Dim dsData As New DataSet
            Dim sSQL As String
            ' The grid lists every period's record for the company and current year, joined to its
            ' business source so the code and description can be shown. Rows whose month casts to
            ' 99 are left out, and the cast in ORDER BY sorts months as numbers, so "10" comes
            ' after "9".
            sSQL = "SELECT Fin_AR_ExemptedPioneerIncome_Code, B.Code, B.Description, FiscalMonth " & _
                   "FROM Trx_AR_ExemptedPioneerIncome A WITH (NOLOCK) " & _
                   "INNER JOIN M_AR_BizSource B WITH (NOLOCK) ON " & _
                   "     A.Fin_AR_BizSource_Code = B.Fin_AR_BizSource_Code " & _
                   "WHERE A.CompanyID = '" & gCompanyID & "' " & _
                   "AND FiscalYear = '" & gCurrentYear & "' " & _
                   "AND       CAST(FiscalMonth AS INT) <> '99' " & _
                   "ORDER BY CAST(A.FiscalMonth AS INT)"

            ' The grid is bound straight to the first table of the result, so the column names set
            ' up below must match the aliases in the SELECT.
            dsData = clsConnection.gf_ExecuteDataset(sSQL)

            'Bind the data and format dgv
            With dgvSummary.dgvData
                .DataSource = dsData.Tables(0)
                .Refresh()

                ' The record code stays in the grid's data but is hidden, so a selected row can
                ' still give its key back to the screen.
                .Columns("Fin_AR_ExemptedPioneerIncome_Code").Visible = False

                .Columns("Code").HeaderText = "Business Source Code"
                .Columns("Code").Width = 120

                .Columns("Description").HeaderText = "Business Source Description"
                .Columns("Description").Width = 220

                .Columns("FiscalMonth").HeaderText = "Period"
                .Columns("FiscalMonth").Width = 85
            End With

            ' Period setup is left to the shared AR helper, which fills the year box, the period
            ' lookup and its label together.
            Call clsARExtended.gs_ARTranxInitializePeriod(txtYear, cboPeriod, lblPeriod)

            ' The lookup runs its own query from these parts: the base SELECT, the company filter
            ' that leaves out system sources, the ordering, and Description as the value it shows.
            With cboBizSource
                .ConnectionString = clsConnection.strConnection
                .SetQuerry = "SELECT Fin_AR_BizSource_Code, Code, Description FROM M_AR_BizSource WITH (NOLOCK)"
                .WhereClause = "WHERE CompanyID = '" & gCompanyID & "' AND IsSystem = 0"
                .OrderBy = "ORDER BY Code"
                .ReturnValue = "Description"
            End With

            Dim fParameter As SqlClient.SqlParameter
            Dim sProcName As String
            ' The AR profile is read here only to learn the company's default business source
            ' code; if the procedure returns no table or no row, the code stays empty and the
            ' first candidate below is skipped.
            fParameter = New SqlClient.SqlParameter("@CompanyID", SqlDbType.Int)
            sProcName = "Finproc_M_AR_ProfileSelect"
            fParameter.Value = gCompanyID
            dsData = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.StoredProcedure, sProcName, _
                                                                        fParameter)
            With dsData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            With .Rows(0)
                                sBizSourceCode = IsDBNumberNull(.Item("Fin_AR_BizSource_Code"))
                            End With
                        End If
                    End With
                End If
            End With

            ' First choice for the starting business source is the profile default, and only when
            ' that source has PioneerStatus '1'. ReturnID is given the code together with the key
            ' column it belongs to.
            If sBizSourceCode <> "" Then
                sSQL = "SELECT * FROM M_AR_BizSource WITH (NOLOCK) WHERE CompanyID = @CompanyID " & _
                       "AND Fin_AR_BizSource_Code = @BizSourceCode " & _
                       "AND       PioneerStatus = '1'"
                dsData = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, sSQL, _
                                                                        lf_TextParameter("@CompanyID", gCompanyID), _
                                                                        lf_TextParameter("@BizSourceCode", sBizSourceCode))
                With dsData
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                With .Rows(0)
                                    cboBizSource.ReturnID(IsDBNumberNull(.Item("Fin_AR_BizSource_Code")), "Fin_AR_BizSource_Code")
                                End With
                            End If
                        End With
                    End If
                End With
            End If

            ' A blank lookup text after the step above counts as nothing chosen. The second choice
            ' is then the first non-system pioneer source for the company, by code order.
            If cboBizSource.Text.Trim = "" Then
                sSQL = "SELECT * FROM M_AR_BizSource WITH (NOLOCK) " & _
                       "WHERE CompanyID = '" & gCompanyID & "' " & _
                       "AND IsSystem = 0 " & _
                       "AND PioneerStatus = '1' " & _
                       "ORDER BY Code "
                dsData = clsConnection.gf_ExecuteDataset(sSQL)
                With dsData
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                With .Rows(0)
                                    cboBizSource.ReturnID(IsDBNumberNull(.Item("Fin_AR_BizSource_Code")), "Fin_AR_BizSource_Code")
                                End With
                            End If
                        End With
                    End If
                End With
            End If

            ' Last choice, when no pioneer source could be used, is the profile default without
            ' the pioneer condition. If the profile had no source either, the lookup is left
            ' blank.
            If cboBizSource.Text.Trim = "" Then
                If sBizSourceCode <> "" Then
                    cboBizSource.ReturnID(sBizSourceCode, "Fin_AR_BizSource_Code")
                End If
            End If
        Catch ex As Exception
            ' Errors are reported through the shared handler and not rethrown, so the screen stays
            ' open with whatever was already filled in.
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    Public Sub gs_RetrieveRecordIncludeBalBF(ByRef cboBizSource As DrateTix.FMerge_LookUp, ByRef sFiscalMonth As String, _
                                              ByRef txtAdjustedIncome As DrateTix.FMerge_NumberBox, ByRef txtPercentageExempted As DrateTix.FMerge_NumberBox, _
                                              ByRef txtUtilisationPioneerTotal As DrateTix.FMerge_NumberBox, _
                                              ByRef txtAdjIncomeNonPioneerBizTotal As DrateTix.FMerge_NumberBox, _
                                              ByRef txtStatutoryPioneerIncome As DrateTix.FMerge_NumberBox, _
                                             ByRef chkManualStatutoryIncome As CheckBox)

        ' Fills the amount boxes for one period and business source. The saved row's values come
        ' first, then a percentage fallback chain runs, and last the computation procedure
        ' supplies the adjusted income. The caller should have a business source chosen, because
        ' its code keys every query here.
        Try
            Dim dsData As New DataSet
            Dim sProcName As String
            Dim dPioneerStatusPercentage As Double = 0

            Dim sBizSourceCode As String
            Dim sSQL As String

            sProcName = "Finproc_Trx_AR_ExemptedPioneerIncome_Computation"

            ' The business source is read from the lookup's Fin_AR_BizSource_Code column rather
            ' than its displayed description.
            sBizSourceCode = cboBizSource.Text("Fin_AR_BizSource_Code")

            ' The month is compared after CAST to int. SQL Server then converts the text parameter
            ' to int as well, so a period passed as "3" matches a stored "03".
            sSQL = "SELECT ISNULL(PioneerStatusPercentage,0) AS PioneerStatusPercentage, " & _
                    "       ISNULL(UtilisationPioneerBusinessLoss,0) AS UtilisationPioneerBusinessLoss, " & _
                    "       ISNULL(AdjIncomeNonPioneerBusiness,0) AS AdjIncomeNonPioneerBusiness, " & _
                    "       ISNULL(ManualStatutoryPioneerIncome,0) AS ManualStatutoryPioneerIncome " & _
                    "FROM Trx_AR_ExemptedPioneerIncome WITH (NOLOCK) " & _
                    "WHERE CAST(FiscalMonth as int) = @FiscalMonth " & _
                    "AND FiscalYear = @FiscalYear " & _
                    "AND       CompanyID=@CompanyID " & _
                    "AND Fin_AR_BizSource_Code = @BizSourceCode"
            dsData = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, sSQL, _
                                                                    lf_TextParameter("@FiscalMonth", sFiscalMonth), _
                                                                    lf_TextParameter("@FiscalYear", gCurrentYear), _
                                                                    lf_TextParameter("@CompanyID", gCompanyID), _
                                                                    lf_TextParameter("@BizSourceCode", sBizSourceCode))

            With dsData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' A percentage stored as 0 is treated the same as a missing row. Both
                            ' leave dPioneerStatusPercentage at 0, which starts the fallbacks
                            ' below.
                            dPioneerStatusPercentage = IsDBNumberNull(.Rows(0).Item("PioneerStatusPercentage"))
                            txtPercentageExempted.Text = DrateTix.clsExtend.gf_NumBoxFormatNumber(dPioneerStatusPercentage)

                            txtUtilisationPioneerTotal.Text = FormatNumber(IsDBNumberNull(.Rows(0).Item("UtilisationPioneerBusinessLoss")), False)
                            txtAdjIncomeNonPioneerBizTotal.Text = FormatNumber(IsDBNumberNull(.Rows(0).Item("AdjIncomeNonPioneerBusiness")), False)

                            ' A nonzero manual statutory income ticks the checkbox and shows the
                            ' amount. Zero unticks it and leaves the statutory text box as it was,
                            ' matching gf_SaveRecord, which stores 0 whenever the box is unticked.
                            If IsDBNumberNull(.Rows(0).Item("ManualStatutoryPioneerIncome")) <> 0 Then
                                chkManualStatutoryIncome.Checked = True
                                txtStatutoryPioneerIncome.Text = FormatNumber(IsDBNumberNull(.Rows(0).Item("ManualStatutoryPioneerIncome")), False)
                            Else
                                chkManualStatutoryIncome.Checked = False
                            End If
                        End If
                    End With
                End If
            End With

            ' First fallback is a percentage already used by any period of the same year and
            ' business source. With DISTINCT only the first value returned is taken, so if two
            ' periods hold 50 and 60, either could be the one shown.
            If dPioneerStatusPercentage = 0 Then
                sSQL = "SELECT DISTINCT PioneerStatusPercentage FROM Trx_AR_ExemptedPioneerIncome WITH (NOLOCK) " & _
                       "WHERE CompanyID = @CompanyID " & _
                       "AND FiscalYear = @FiscalYear " & _
                       "AND       Fin_AR_BizSource_Code = @BizSourceCode"
                dsData = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, sSQL, _
                                                                        lf_TextParameter("@CompanyID", gCompanyID), _
                                                                        lf_TextParameter("@FiscalYear", gCurrentYear), _
                                                                        lf_TextParameter("@BizSourceCode", sBizSourceCode))
                With dsData
                    If .Tables.Count > 0 Then
                        With .Tables(0)
                            If .Rows.Count > 0 Then
                                dPioneerStatusPercentage = IsDBNumberNull(.Rows(0).Item("PioneerStatusPercentage"))
                                txtPercentageExempted.Text = DrateTix.clsExtend.gf_NumBoxFormatNumber(dPioneerStatusPercentage)
                            End If
                        End With
                    End If
                End With
            End If

            ' Second fallback is the company's AR profile percentage. If that is 0 as well, the
            ' box shows 0.
            If dPioneerStatusPercentage = 0 Then
                Call gf_IntializePioneerStatusPercentage(dPioneerStatusPercentage)
                txtPercentageExempted.Text = DrateTix.clsExtend.gf_NumBoxFormatNumber(dPioneerStatusPercentage)
            End If

            Dim fNParameter As SqlClient.SqlParameter
            Dim fCParameter As SqlClient.SqlParameter
            Dim fC1Parameter As SqlClient.SqlParameter
            Dim BizSourceCodeParam As SqlClient.SqlParameter
            Dim AdjustedIncomeParam As SqlClient.SqlParameter

            ' The computation procedure takes company, year and period as NVarChar(20) values, and
            ' the business source as an int converted from the lookup's text.
            fCParameter = New SqlClient.SqlParameter("@sCompanyID", SqlDbType.NVarChar, 20)
            fC1Parameter = New SqlClient.SqlParameter("@sYear", SqlDbType.NVarChar, 20)
            fNParameter = New SqlClient.SqlParameter("@sPeriod", SqlDbType.NVarChar, 20)
            BizSourceCodeParam = New SqlClient.SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.Int)
            AdjustedIncomeParam = New SqlClient.SqlParameter("@nAdjustedIncome", SqlDbType.Float)

            fCParameter.Value = gCompanyID
            fC1Parameter.Value = gCurrentYear
            fNParameter.Value = sFiscalMonth
            BizSourceCodeParam.Value = sBizSourceCode

            ' The adjusted income is not read from the table; it comes back only through this
            ' output parameter once the procedure has run.
            AdjustedIncomeParam.Direction = ParameterDirection.Output

            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sProcName, _
                                                    fCParameter, fC1Parameter, fNParameter, BizSourceCodeParam, AdjustedIncomeParam)
            ' FormatNumber is called with False as its digit count, so the shown adjusted income
            ' has no decimals.
            txtAdjustedIncome.Text = FormatNumber(AdjustedIncomeParam.Value, False)
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the AR profile's pioneer status percentage into the ByRef argument, so the caller
    ''' sees the new value without using the return.
    ''' </summary>
    Private Function gf_IntializePioneerStatusPercentage(ByRef numPercentageAmt As Double) As Boolean

        Try
            Dim dsData As DataSet
            Dim fParameter As SqlClient.SqlParameter
            Dim sProcName As String
            fParameter = New SqlClient.SqlParameter("@CompanyID", SqlDbType.Int)
            sProcName = "Finproc_M_AR_ProfileSelect"
            fParameter.Value = gCompanyID
            dsData = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.StoredProcedure, sProcName, _
                                                                        fParameter)
            With dsData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            With .Rows(0)
                                numPercentageAmt = IsDBNumberNull(.Item("PioneerStatusPercentage"))
                            End With
                        Else
                            ' When the profile procedure returns a table with no rows, the
                            ' percentage falls back to 70. When it returns no table at all, the
                            ' argument keeps the value it came in with.
                            numPercentageAmt = "70"
                        End If
                    End With
                End If
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    Public Overloads Function gf_Validate(ByRef ErrorProvider As ErrorProvider, ByRef sFinCode As String, ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                ByRef cboBizSource As DrateTix.FMerge_LookUp, _
                                ByRef txtUtilisationPioneerTotal As DrateTix.FMerge_NumberBox, ByRef txtAdjIncomeNonPioneerBizTotal As DrateTix.FMerge_NumberBox) As Boolean
        Try
            Dim dsData As DataSet
            Dim sSQL As String

            ' Starts as True and is set to False at the first failed check, so only one problem is
            ' flagged per call. ErrorProvider.Clear removes the marks left by the previous
            ' attempt.
            gf_Validate = True

            ErrorProvider.Clear()

            dsData = New DataSet

            'Check existing AR Profile
            If Not gf_DetermineIsARProfileExists() Then
                gclsError.gf_ErrorHandler("NoARProfile", MessageBoxButtons.OK, MessageBoxIcon.Stop, True)
                gf_Validate = False
                Exit Function
            End If

            ' The period is required only when the transaction year type is not "YEAR"; in yearly
            ' mode the period lookup may stay empty.
            If gTransactionYearType <> "YEAR" Then
                If cboPeriod.Text.Trim() = "" Then
                    ErrorProvider.SetError(cboPeriod, clsError.resourcesError.GetString("InvARPeriod"))
                    gf_Validate = False
                    Exit Function
                End If
            End If

            ' Business source checks are left to the shared AR helper, which is expected to set
            ' its own error mark on the lookup.
            If clsARExtended.gf_ARTranxValidatedBiz(ErrorProvider, cboBizSource) = False Then
                gf_Validate = False
                Exit Function
            End If

            ' Duplicate check on company, year, period and business source. When a code is
            ' supplied, that record is left out, so saving an edited record does not clash with
            ' itself: editing code 15 only fails if some other code holds the same key.
            sSQL = "SELECT * FROM Trx_AR_ExemptedPioneerIncome WITH (NOLOCK) " & _
                   "WHERE CompanyID = @CompanyID " & _
                   "AND FiscalYear = @FiscalYear " & _
                   "AND       FiscalMonth = @FiscalMonth " & _
                   "AND       Fin_AR_BizSource_Code = @BizSourceCode"
            If sFinCode <> "" Then
                sSQL = sSQL & " AND Fin_AR_ExemptedPioneerIncome_Code <> @FinCode"
            End If
            ' @FinCode is passed in both cases; the SQL refers to it only when the clause above
            ' was added. Period and source are read from the lookups' key columns, not their shown
            ' text.
            dsData = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, sSQL, _
                                                                    lf_TextParameter("@CompanyID", gCompanyID), _
                                                                    lf_TextParameter("@FiscalYear", gCurrentYear), _
                                                                    lf_TextParameter("@FiscalMonth", cboPeriod.Text("FiscalMonth")), _
                                                                    lf_TextParameter("@BizSourceCode", cboBizSource.Text("Fin_AR_BizSource_Code")), _
                                                                    lf_TextParameter("@FinCode", sFinCode))
            With dsData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' A duplicate is marked on the business source in every case, and also
                            ' on the period when periods are in use.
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


            ' Both totals must be zero or negative. A utilisation entry of 1,000 is rejected with
            ' the positive-amount message, while -1,000 or 0 passes.
            If clsExtended.IsDBNumberNull(txtUtilisationPioneerTotal.Text) > 0 Then
                ErrorProvider.SetError(txtUtilisationPioneerTotal, clsError.resourcesError.GetString("InvPositiveAmt")) '"Invalid Positive Amount"
                gf_Validate = False
                Exit Function
            End If

            If clsExtended.IsDBNumberNull(txtAdjIncomeNonPioneerBizTotal.Text) > 0 Then
                ErrorProvider.SetError(txtAdjIncomeNonPioneerBizTotal, clsError.resourcesError.GetString("InvPositiveAmt")) '"Invalid Positive Amount"
                gf_Validate = False
                Exit Function
            End If
        Catch ex As Exception
            ' Validation errors are logged with False as the second argument instead of the True
            ' used by the other handlers, and the result is forced to False so the caller will not
            ' save.
            gclsError.gf_ErrorHandler(ex, False)
            gf_Validate = False
        End Try
    End Function

    Public Overloads Function gf_DeleteRecord(ByRef sFinCode As String, ByRef sFormName As String) As Boolean

        Dim sProcName As String
        Dim fParameter As SqlClient.SqlParameter

        Try
            Dim sFiscalYear As String = ""
            Dim sFiscalMonth As String = ""
            Dim sCode As String = ""
            Dim sDescription As String = ""

            ' An empty code means nothing to delete, and the function returns the Boolean default
            ' of False.
            If sFinCode = "" Then Exit Function

            sProcName = "Finproc_Trx_AR_ExemptedPioneerIncomeDelete"

            fParameter = New SqlClient.SqlParameter("@Fin_AR_ExemptedPioneerIncome_Code", SqlDbType.Int)
            fParameter.Value = sFinCode

            'Retrieve Code before Delete
            gf_RetrieveExistingCode(sFinCode, sFiscalYear, sFiscalMonth, sCode, sDescription)

            ' The audit entry is written before the delete; if that insert fails, the function
            ' returns False and the record is kept.
            If Not gf_AuditTrialInsert(sFormName, "", "", "", "", "", _
                           sCode, sDescription, "", "", sFiscalYear, sFiscalMonth, "", "Delete", False) Then
                gf_DeleteRecord = False
                Exit Function
            End If

            ' Delete uses the stored procedure keyed only by the record code, which was already
            ' converted to an int parameter above.
            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sProcName, fParameter)

            gf_DeleteRecord = True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_DeleteRecord = False
        End Try
    End Function

    Public Overloads Function gf_SaveRecord(ByRef sFinCode As String, ByRef cboPeriod As DrateTix.FMerge_LookUp, ByRef cboBizSource As DrateTix.FMerge_LookUp, _
                                  ByRef txtPercentageExempted As DrateTix.FMerge_NumberBox, _
                                  ByRef txtUtilisationPioneerTotal As DrateTix.FMerge_NumberBox, _
                                  ByRef txtAdjIncomeNonPioneerBizTotal As DrateTix.FMerge_NumberBox, _
                                  ByRef chkManualStatutoryIncome As CheckBox, _
                                  ByRef txtStatutoryPioneerIncome As DrateTix.FMerge_NumberBox, _
                                  ByRef sFormName As String) As Boolean
        Try

            Dim sProcName As String
            Dim sMethod As String = ""
            Dim CompanyIDParam As SqlClient.SqlParameter
            Dim FiscalYearParam As SqlClient.SqlParameter
            Dim FiscalMonthParam As SqlClient.SqlParameter
            Dim BusinessSourceCodeParam As SqlClient.SqlParameter
            Dim PioneerStatusPercentageParam As SqlClient.SqlParameter
            Dim UtilisationPioneerBusinessLossParam As SqlClient.SqlParameter
            Dim AdjIncomeNonPioneerBusinessParam As SqlClient.SqlParameter
            Dim ManualStatutoryPioneerIncomeParam As SqlClient.SqlParameter
            Dim ReturnCodeParam As SqlClient.SqlParameter

            CompanyIDParam = New SqlClient.SqlParameter("@CompanyID", SqlDbType.Int)
            FiscalYearParam = New SqlClient.SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            FiscalMonthParam = New SqlClient.SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            BusinessSourceCodeParam = New SqlClient.SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.Int)
            PioneerStatusPercentageParam = New SqlClient.SqlParameter("@PioneerStatusPercentage", SqlDbType.Decimal)
            UtilisationPioneerBusinessLossParam = New SqlClient.SqlParameter("@UtilisationPioneerBusinessLoss", SqlDbType.Decimal)
            AdjIncomeNonPioneerBusinessParam = New SqlClient.SqlParameter("@AdjIncomeNonPioneerBusiness", SqlDbType.Decimal)
            ManualStatutoryPioneerIncomeParam = New SqlClient.SqlParameter("@ManualStatutoryPioneerIncome", SqlDbType.Decimal)
            ReturnCodeParam = New SqlClient.SqlParameter("@Fin_AR_Trx_ReturnCode", SqlDbType.Int)

            ' An empty code selects insert: the last parameter is then an output that receives the
            ' new record code from the procedure.
            If sFinCode = "" Then
                sProcName = "Finproc_Trx_AR_ExemptedPioneerIncomeInsert"
                ReturnCodeParam.Direction = ParameterDirection.Output
                ReturnCodeParam.Value = ""
                ReturnCodeParam.Value = 0
                sMethod = "Insert"
            Else
                sProcName = "Finproc_Trx_AR_ExemptedPioneerIncomeUpdate"
                ' For update, the last parameter is replaced by one carrying the existing record
                ' code. It is passed in the same position, so the argument list of the call below
                ' stays the same for both procedures.
                ReturnCodeParam = New SqlClient.SqlParameter("@Fin_AR_ExemptedPioneerIncome_Code", SqlDbType.Int)
                ReturnCodeParam.Value = sFinCode
                sMethod = "Update"
            End If

            CompanyIDParam.Value = gCompanyID
            FiscalYearParam.Value = gCurrentYear
            FiscalMonthParam.Value = cboPeriod.Text("FiscalMonth")
            BusinessSourceCodeParam.Value = cboBizSource.Text("Fin_AR_BizSource_Code")
            PioneerStatusPercentageParam.Value = IsDBNumberNull(txtPercentageExempted.Text)
            UtilisationPioneerBusinessLossParam.Value = IsDBNumberNull(txtUtilisationPioneerTotal.Text)
            AdjIncomeNonPioneerBusinessParam.Value = IsDBNumberNull(txtAdjIncomeNonPioneerBizTotal.Text)

            ' The manual statutory amount is saved only while the checkbox is ticked. Otherwise 0
            ' is stored, which gs_RetrieveRecordIncludeBalBF later reads as "not manual".
            If chkManualStatutoryIncome.Checked Then
                ManualStatutoryPioneerIncomeParam.Value = IsDBNumberNull(txtStatutoryPioneerIncome.Text)
            Else
                ManualStatutoryPioneerIncomeParam.Value = 0
            End If

            ' The audit entry takes the source's Code column and its shown description, with
            ' "Insert" or "Update" as the action. As in delete, a failed audit write stops the
            ' save before the table changes.
            If Not gf_AuditTrialInsert(sFormName, "", "", "", "", "", cboBizSource.Text("Code"), _
                                                        cboBizSource.Text, "", "", gCurrentYear, FiscalMonthParam.Value, "", sMethod, False) Then
                gf_SaveRecord = False
                Exit Function
            End If

            ' The parameter order must match what the insert and update procedures expect, with
            ' the return code or record code last.
            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sProcName, _
                                                CompanyIDParam, FiscalYearParam, FiscalMonthParam, _
                                                BusinessSourceCodeParam, _
                                                PioneerStatusPercentageParam, _
                                                UtilisationPioneerBusinessLossParam, _
                                                AdjIncomeNonPioneerBusinessParam, _
                                                ManualStatutoryPioneerIncomeParam, _
                                                ReturnCodeParam)

            gf_SaveRecord = True

        Catch ex As Exception
            gf_SaveRecord = False
            gclsError.gf_ErrorHandler(ex, True)
            gf_SaveRecord = False
        End Try
    End Function

    Private Function gf_RetrieveExistingCode(ByRef sFinCode As String, ByRef sFiscalYear As String, ByRef sFiscalMonth As String, ByRef sCode As String, ByRef sDescription As String) As Boolean
        Dim dsdata As DataSet
        Dim sSQLStr As String

        Try
            dsdata = New DataSet
            ' Fills the four ByRef strings from one record. The join to the business source master
            ' gives the code and description, and the company filter keeps records of other
            ' companies out.
            sSQLStr = "SELECT FiscalYear, FiscalMonth, Code, Description " & _
                      "FROM Trx_AR_ExemptedPioneerIncome A WITH (NOLOCK) " & _
                      "INNER JOIN M_AR_BizSource B WITH (NOLOCK) ON " & _
                      "     A.Fin_AR_BizSource_Code = B.Fin_AR_BizSource_Code " & _
                      "WHERE A.CompanyID = @CompanyID " & _
                      "AND Fin_AR_ExemptedPioneerIncome_Code = @FinCode"

            dsdata = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, sSQLStr, _
                                                                    lf_TextParameter("@CompanyID", gCompanyID), _
                                                                    lf_TextParameter("@FinCode", sFinCode))

            With dsdata
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' Column values are assigned straight to the strings, so a NULL in any
                            ' of these columns raises an error here.
                            sFiscalYear = .Rows(0).Item("FiscalYear")
                            sFiscalMonth = .Rows(0).Item("FiscalMonth")
                            sCode = .Rows(0).Item("Code")
                            sDescription = .Rows(0).Item("Description")
                        End If
                    End With
                End If
            End With
        Catch ex As Exception
            ' The error is rethrown instead of handled, so gf_DeleteRecord's catch reports it and
            ' returns False before any audit or delete happens.
            Throw
        End Try

    End Function

    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, ByRef cboPeriod As DrateTix.FMerge_LookUp, ByRef cboBizSource As DrateTix.FMerge_LookUp) As Boolean
        Try
            Dim sSQL As String
            Dim dsData As New DataSet

            ' Looks the record up by its code alone and moves its period and business source into
            ' the two lookups through ReturnID with their key column names.
            sSQL = "SELECT FiscalMonth, Fin_AR_BizSource_Code " & _
                   "FROM Trx_AR_ExemptedPioneerIncome WITH (NOLOCK) " & _
                   "WHERE Fin_AR_ExemptedPioneerIncome_Code = @FinCode"
            dsData = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, sSQL, _
                                                                    lf_TextParameter("@FinCode", sFinCode))
            With dsData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            cboPeriod.ReturnID(IsDBStrNull(.Rows(0).Item("FiscalMonth")), "FiscalMonth")
                            cboBizSource.ReturnID(IsDBStrNull(.Rows(0).Item("Fin_AR_BizSource_Code")), "Fin_AR_BizSource_Code")
                        End If
                    End With
                End If
            End With
            ' Returns True whether or not a row was found; an unknown code just leaves both
            ' lookups as they were.
            Return True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_RetrieveRecord = False
        End Try
    End Function

    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, ByRef sFiscalMonth As String, ByRef cboBizSource As DrateTix.FMerge_LookUp) As Boolean
        Try
            Dim sSQL As String
            Dim dsData As DataSet

            gf_RetrieveRecord = True

            dsData = New DataSet
            ' The code is cleared before the lookup, so a period and source with no saved record
            ' come back as "". gf_SaveRecord then inserts instead of updating.
            sFinCode = ""

            sSQL = "SELECT Fin_AR_ExemptedPioneerIncome_Code FROM Trx_AR_ExemptedPioneerIncome WITH (NOLOCK) " & _
                   "WHERE CompanyID = @CompanyID " & _
                   "AND FiscalYear = @FiscalYear " & _
                   "AND       FiscalMonth = @FiscalMonth " & _
                   "AND Fin_AR_BizSource_Code = @BizSourceCode"
            dsData = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, sSQL, _
                                                                    lf_TextParameter("@CompanyID", gCompanyID), _
                                                                    lf_TextParameter("@FiscalYear", gCurrentYear), _
                                                                    lf_TextParameter("@FiscalMonth", sFiscalMonth), _
                                                                    lf_TextParameter("@BizSourceCode", cboBizSource.Text("Fin_AR_BizSource_Code")))

            With dsData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' When several rows match, only the first row's code is used.
                            sFinCode = .Rows(0).Item("Fin_AR_ExemptedPioneerIncome_Code")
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
            gf_ValidateUserSecurities = True
            ' True checks the save right and False checks the delete right, both against the form
            ' key "MultiBizLoss" and the current user group. Any error counts as no permission.
            If blnIsSave Then
                gf_ValidateUserSecurities = clsData.gf_ValidateAllowSaveForm("MultiBizLoss", UserGroupId)
            Else
                gf_ValidateUserSecurities = clsData.gf_ValidateAllowDeleteForm("MultiBizLoss", UserGroupId)
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False
        End Try
    End Function

    ''' <summary>
    ''' Every ad hoc query parameter is sent as NVarChar text through Convert.ToString, so a Nothing
    ''' value becomes an empty string. SQL Server converts the text when it is compared with a
    ''' numeric column.
    ''' </summary>
    Private Function lf_TextParameter(ByVal sName As String, ByVal oValue As Object) As SqlClient.SqlParameter
        Dim fParameter As New SqlClient.SqlParameter(sName, SqlDbType.NVarChar)
        fParameter.Value = Convert.ToString(oValue)
        Return fParameter
    End Function

End Class
