Imports System.Data.SqlClient
Imports FMergeWizard.clsExtended
''' <summary>
''' Data-access class for the deferred income screen. Each form-taking overload receives the form as
''' a late-bound Object and reads or writes its controls by name (cmbItemDesc, cmbFinancialYear,
''' cmbPeriod, txtClosing, txtHistoricalAdj, txtBalanceBF, txtMovement, dgDeferredIncome). The form
''' must expose controls with exactly these names, or the calls fail at run time.
''' </summary>
Public Class clsDeferredIncome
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
    ''' Checks the form before a save. The item description must not be empty and the closing
    ''' balance must not be negative. The method stops at the first failure, so at most one error
    ''' icon is shown. It returns True only when both checks pass.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef inForm As Object) As Boolean
        Try
            gf_Validate = True
            ' Clears icons left by an earlier attempt, so only the current failure stays marked.
            mdiMain.ErrorProvider.Clear()
            If inForm.cmbItemDesc.Text = "" Then
                mdiMain.ErrorProvider.SetError(inForm.cmbItemDesc, clsError.resourcesError.GetString("FinanceLeaveItemDesc"))
                gf_Validate = False
                Exit Function
            End If
            ' The closing text goes through IsDBNumberNull and the result is compared with zero.
            ' Only a negative value blocks the save; zero passes.
            If IsDBNumberNull(inForm.txtClosing.Text) < 0 Then
                mdiMain.ErrorProvider.SetError(inForm.txtClosing, clsError.resourcesError.GetString("NegativeValue"))
                gf_Validate = False
                Exit Function

            End If
        Catch myException As Exception
            gclsError.gf_ErrorHandler(myException, False)
        End Try
    End Function

    ''' <summary>
    ''' Fills the form in four steps, reusing rsTemp for each query: the grid of saved rows, the
    ''' year list, the period list, then the account descriptions in group B-3. Every query is
    ''' filtered by gCompanyID, and the grid and period queries are also filtered by gCurrentYear.
    ''' </summary>
    Overloads Function gf_IntializeForm(ByRef inForm As Object) As Boolean

        Dim rsTemp As DataSet
        'Load the Dgrid
        rsTemp = gf_ExecuteDataset("Select M_AccCode.Description, Trx_DeferredIncomeTD.* From Trx_DeferredIncomeTD " & _
                                   "INNER JOIN M_AccCode ON Trx_DeferredIncomeTD.AccCode = M_AccCode.AccCode " & _
                                   "Where Trx_DeferredIncomeTD.CompanyID = '" & gCompanyID & "'AND M_AccCode.CompanyID = '" & gCompanyID & "'" & _
                                   " AND CAST(Trx_DeferredIncomeTD.FiscalMonth as int)" & "<> '99' AND Trx_DeferredIncomeTD.FiscalYear = '" & gCurrentYear & "' ORDER BY cast(Trx_DeferredIncomeTD.FiscalMonth as int)")

        ' The grid holds the current company and year's rows, joined to M_AccCode for the
        ' description, with period 99 excluded. Rows are ordered by the period cast to int, so
        ' period 10 sorts after 2 rather than before it as text would.
        inForm.dgDeferredIncome.DataSource = rsTemp.Tables(0)
        inForm.dgDeferredIncome.Refresh()
        ' These lookups use the column names from the SELECT above. Renaming a column in
        ' Trx_DeferredIncomeTD or M_AccCode breaks them at run time.
        inForm.dgDeferredIncome.Columns("CompanyID").Visible = False
        inForm.dgDeferredIncome.Columns("AccCode").Visible = False
        inForm.dgDeferredIncome.Columns("FiscalYear").Visible = False
        inForm.dgDeferredIncome.Columns("Description").HeaderText = "Description"
        inForm.dgDeferredIncome.Columns("FiscalYear").HeaderText = "Year"
        inForm.dgDeferredIncome.Columns("FiscalMonth").HeaderText = "Period"
        inForm.dgDeferredIncome.Columns("HistoricalAdjustment").HeaderText = "Historical Adjustment"
        inForm.dgDeferredIncome.Columns("ClosingBalance").HeaderText = "Closing Balance"
        inForm.dgDeferredIncome.Columns("FiscalYear").DisplayIndex = 0
        inForm.dgDeferredIncome.Columns("FiscalMonth").DisplayIndex = 1
        inForm.dgDeferredIncome.Columns("Description").DisplayIndex = 2
        rsTemp.Dispose()

        'Load the Financial Yr
        rsTemp = gf_ExecuteDataset("Select FiscalYear From M_Year Where CompanyID ='" & gCompanyID & "' " & _
                                   " ORDER BY FiscalYear ")
        ' DropDownList limits the user to years in M_Year. SelectedValue is set after DataSource
        ' and ValueMember, because the bound list must exist before a value can be matched.
        inForm.cmbFinancialYear.DropDownStyle = ComboBoxStyle.DropDownList
        inForm.cmbFinancialYear.DataSource = rsTemp.Tables(0)
        inForm.cmbFinancialYear.DisplayMember = rsTemp.Tables(0).Columns(0).ToString
        inForm.cmbFinancialYear.ValueMember = rsTemp.Tables(0).Columns(0).ToString
        inForm.cmbFinancialYear.SelectedValue = gCurrentYear
        rsTemp.Dispose()
        'Load the Period
        rsTemp = gf_ExecuteDataset("Select FiscalMonth From M_Period Where CompanyID ='" & gCompanyID & "' " & _
                                   "AND FiscalYear ='" & gCurrentYear & "'" & _
                                    "Order by CAST(FiscalMonth AS int)")
        ' Periods come from M_Period for gCurrentYear only and are ordered numerically by the same
        ' CAST as the grid.
        inForm.cmbPeriod.DropDownStyle = ComboBoxStyle.DropDownList
        inForm.cmbPeriod.DataSource = rsTemp.Tables(0)
        inForm.cmbPeriod.DisplayMember = rsTemp.Tables(0).Columns(0).ToString
        inForm.cmbPeriod.ValueMember = rsTemp.Tables(0).Columns(0).ToString
        ' In "YEAR" mode the period controls are hidden. The period is set from
        ' retrieveMaxPeriod(""), so yearly entries are stored against that one period; other modes
        ' let the user pick.
        If gTransactionYearType = "YEAR" Then
            inForm.cmbPeriod.Visible = False
            inForm.lblPeriod.Visible = False
            inForm.cmbPeriod.Text = retrieveMaxPeriod("")
        Else
            inForm.cmbPeriod.Visible = True
            inForm.lblPeriod.Visible = True


        End If
        rsTemp.Dispose()

        'Load the Combo Item Descp
        rsTemp = gf_ExecuteDataset("select AccCode, Description from M_AccCode Where CompanyID ='" & gCompanyID & "' " & _
                                   "AND GroupType = 'B-3'  ORDER BY Description")
        ' Unlike the other combos this one is DropDown, so the user can type a description not in
        ' M_AccCode. gf_CheckAccCodeChanged then yields "0", which gf_SaveRecord treats as a new
        ' account.
        inForm.cmbItemDesc.DropDownStyle = ComboBoxStyle.DropDown
        inForm.cmbItemDesc.DataSource = rsTemp.Tables(0)
        inForm.cmbItemDesc.DisplayMember = rsTemp.Tables(0).Columns(1).ToString
        inForm.cmbItemDesc.ValueMember = rsTemp.Tables(0).Columns(0).ToString


    End Function
    ''' <summary>
    ''' Loads the row for AccCode, gCurrentYear and sMonth into the form. It then finds the previous
    ''' period's closing balance for the brought-forward box and derives the movement. With sRetType
    ''' "NextPeriod" it first moves the period combo and updates sMonth by reference, so the caller
    ''' sees the period actually loaded.
    ''' </summary>
    Overloads Function gf_RetrieveRecord(ByRef inForm As Object, ByRef AccCode As Integer, ByRef sMonth As String, Optional ByRef sRetType As String = "") As Boolean
        Try

            Dim rsTemp As DataSet
            Dim rsTable As DataTable
            If sRetType = "NextPeriod" Then
                Call retrieveNextPeriod(inForm)
                sMonth = inForm.cmbPeriod.SelectedValue
            End If

            ' The year filter is gCurrentYear, not the year combo. The join also requires both
            ' tables to belong to gCompanyID.
            Dim strsql As String = "select M_AccCode.AccCode, Trx_DeferredIncomeTD.FiscalYear,Trx_DeferredIncomeTD.FiscalMonth,Trx_DeferredIncomeTD.HistoricalAdjustment, Trx_DeferredIncomeTD.ClosingBalance from Trx_DeferredIncomeTD Inner Join M_AccCode  On Trx_DeferredIncomeTD.AccCode = M_AccCode.AccCode Where Trx_DeferredIncomeTD.CompanyID ='" & gCompanyID & "' AND M_AccCode.CompanyID = '" & gCompanyID & "'AND Trx_DeferredIncomeTD.FiscalYear ='" & gCurrentYear & "' AND Trx_DeferredIncomeTD.AccCode='" & AccCode & "' AND CAST(FiscalMonth as int) = '" & sMonth & "'"
            rsTemp = gf_ExecuteDataset(strsql)
            rsTable = rsTemp.Tables(0)
            If rsTable.Rows.Count > 0 Then

                inForm.cmbItemDesc.SelectedValue = rsTable.Rows(0)("AccCode")
                inForm.cmbFinancialYear.SelectedValue = rsTable.Rows(0)("FiscalYear")
                inForm.cmbPeriod.SelectedValue = rsTable.Rows(0)("FiscalMonth")
                inForm.txtHistoricalAdj.Text = Strings.FormatNumber(rsTable.Rows(0)("HistoricalAdjustment"), 0, , , )
                inForm.txtClosing.Text = Strings.FormatNumber(rsTable.Rows(0)("ClosingBalance"), 0, , , )
            Else
                ' With no saved row the amount boxes are set to 0, so the CDbl arithmetic at the
                ' end still has numbers to work on.
                inForm.txtClosing.Text = 0
                inForm.txtHistoricalAdj.Text = 0
                inForm.txtClosing.Text = 0

            End If

            rsTable = Nothing

            Dim sLastYear As String
            Dim sLastPeriod As String

            ' Picks the prior period for the brought-forward balance. In period mode, period 5
            ' gives gCurrentYear period 4. Period 1, or any period in "YEAR" mode, gives the
            ' previous financial year and its highest period.
            If gTransactionYearType <> "YEAR" Then
                If inForm.cmbPeriod.SelectedValue <> 1 Then
                    sLastYear = gCurrentYear
                    sLastPeriod = (inForm.cmbPeriod.SelectedValue - 1)

                    If gTransactionYearType <> "YEAR" Then
                        ' In period mode the historical adjustment box is reset to 0 for every
                        ' period after the first. A stored adjustment therefore only stays on
                        ' screen for period 1 or in "YEAR" mode.
                        inForm.txtHistoricalAdj.Text = 0
                    End If
                Else
                    sLastYear = retrievePreviousFinancialYear()
                    sLastPeriod = retrieveMaxPeriod(sLastYear)
                End If
            Else
                sLastYear = retrievePreviousFinancialYear()
                sLastPeriod = retrieveMaxPeriod(sLastYear)
            End If
            ' Fetches the prior period's closing balance for the same account and company, using
            ' the year and period chosen above.
            strsql = "select ClosingBalance from Trx_DeferredIncomeTD A Inner Join M_AccCode B On A.AccCode = B.AccCode Where A.AccCode='" & AccCode & "' AND CAST(A.FiscalMonth as int)='" & sLastPeriod & "' AND A.FiscalYear ='" & sLastYear & "' AND A.CompanyID='" & gCompanyID & "'AND B.CompanyID='" & gCompanyID & "'"

            rsTemp.Dispose()
            rsTemp = gf_ExecuteDataset(strsql)
            rsTable = rsTemp.Tables(0)
            Dim dBalanceBF As String
            ' If no prior row exists, the brought-forward balance is 0.
            If rsTable.Rows.Count > 0 Then
                dBalanceBF = rsTable.Rows(0)("ClosingBalance")
            Else
                dBalanceBF = 0
            End If
            rsTable = Nothing
            inForm.txtBalanceBF.Text = CDbl(dBalanceBF)
            ' Movement is closing minus historical adjustment minus brought forward. For example,
            ' closing 1,000, adjustment 200 and BF 500 give 300. The result is formatted with no
            ' decimals; CDbl reads back the grouped text that FormatNumber wrote into the boxes.
            inForm.txtMovement.Text = Strings.FormatNumber(CDbl(inForm.txtClosing.Text) - CDbl(inForm.txtHistoricalAdj.Text) - CDbl(inForm.txtBalanceBF.Text), 0, , , )


        Catch myException As Exception
            gclsError.gf_ErrorHandler(myException, False)
        End Try

    End Function
    Overloads Function gf_SaveRecord(ByRef inForm As Object, ByRef AccCode As String) As Boolean
        Dim rsTemp As DataSet

        Dim finParam As SqlParameter
        Dim OriginalDeferredIncome As String
        Dim detailAction As String
        Dim CompanyId As SqlParameter
        Dim FinancialYear As SqlParameter
        Dim FinancialMonth As SqlParameter
        Dim FinancialCode As SqlParameter
        Dim Description As SqlParameter
        Dim TypeGL As SqlParameter
        Dim HistoryAdjust As SqlParameter
        Dim ClosingBal As SqlParameter
        Dim Rtn As SqlParameter

        Dim spName As String
        OriginalDeferredIncome = ""
        detailAction = ""
        CompanyId = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
        Description = New SqlParameter("@Description", SqlDbType.NVarChar, 100)
        TypeGL = New SqlParameter("@GroupType", SqlDbType.NVarChar, 20)
        ' @AccCodeRtn is only given an output direction in the insert branch, where the procedure
        ' returns the newly created account code.
        Rtn = New SqlParameter("@AccCodeRtn", SqlDbType.Int)

        FinancialYear = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
        FinancialCode = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
        FinancialMonth = New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
        HistoryAdjust = New SqlParameter("@HistoricalAdjustment", SqlDbType.NVarChar, 20)
        ClosingBal = New SqlParameter("@ClosingBalance", SqlDbType.NVarChar, 20)
        ' finParam is the @AccCode parameter for all three procedure calls. Its value is reset
        ' before each one.
        finParam = New SqlParameter("@AccCode", SqlDbType.Int, 20)
        ' Whether the account already exists for this company decides between the update and
        ' insert procedures.
        rsTemp = gf_ExecuteDataset("Select * From M_AccCode Where CompanyID ='" & gCompanyID & "' AND AccCode ='" & AccCode & "'")
        If rsTemp.Tables(0).Rows.Count > 0 Then
            spName = "Finproc_M_AccCodeUpdate"
            finParam.Value = AccCode
            AccCode = AccCode
        Else
            spName = "Finproc_M_AccCodeInsert"
            Rtn.Direction = ParameterDirection.Output
            finParam.Value = "0"
        End If
        CompanyId.Value = gCompanyID
        Description.Value = inForm.cmbItemDesc.Text
        TypeGL.Value = "B-3"
        ' Rtn is appended only when AccCode is "0", the new-account case. The trailing Nothing
        ' otherwise passed is left to gf_ExecuteStoredProcedure.
        Call gf_ExecuteStoredProcedure(CommandType.StoredProcedure, spName, _
            CompanyId, _
            Description, TypeGL, _
            finParam, _
            IIf(AccCode = "0", Rtn, Nothing))
        rsTemp.Dispose()
        ' The detail lookup uses the year and period chosen in the combos, not gCurrentYear.
        rsTemp = gf_ExecuteDataset("Select * From Trx_DeferredIncomeTD Where CompanyID ='" & gCompanyID & "' AND AccCode ='" & AccCode & "' AND CAST(FiscalMonth as int) = '" & inForm.cmbPeriod.SelectedValue & "' AND FiscalYear ='" & inForm.cmbFinancialYear.SelectedValue & "'")
        ' If a row already exists it is deleted here and re-inserted below. detailAction records
        ' "Update" or "Insert" for the audit trail.
        If rsTemp.Tables(0).Rows.Count > 0 Then
            Try
                spName = "Finproc_Trx_DeferredIncomeTDDelete"
                If AccCode = "0" Then
                    ' For a new account the code only exists after the insert procedure above, so
                    ' it is taken from the output parameter.
                    finParam.Value = Rtn.Value
                Else
                    finParam.Value = CInt(AccCode)
                End If

                ' Reads the description through the private overload while the row still exists,
                ' before the delete procedure removes it.
                OriginalDeferredIncome = gf_RetrieveRecord(finParam.Value, inForm.cmbPeriod.SelectedValue)

                detailAction = "Update"
                CompanyId.Value = gCompanyID
                FinancialCode.Value = inForm.cmbFinancialYear.SelectedValue
                FinancialMonth.Value = inForm.cmbPeriod.SelectedValue
                Call gf_ExecuteStoredProcedure(CommandType.StoredProcedure, spName, _
                CompanyId, _
                FinancialCode, _
                FinancialMonth, _
                finParam)
            Catch myException As Exception
                ' Errors in the delete stage go to the handler with True, and execution continues
                ' to the insert below.
                gclsError.gf_ErrorHandler(myException, True)
            End Try
        Else
            detailAction = "Insert"
            FinancialCode.Value = inForm.cmbFinancialYear.SelectedValue
            FinancialMonth.Value = inForm.cmbPeriod.SelectedValue
        End If

        ' The insert procedure receives the account code resolved the same way as for the delete.
        spName = "Finproc_Trx_DeferredIncomeTDInsert"
        If AccCode = "0" Then
            finParam.Value = Rtn.Value
        Else
            finParam.Value = CInt(AccCode)
        End If

        'insert audit trail
        If Not gf_AuditTrialInsert(inForm.Name, "", "", "", "", "", "", Description.Value, "", "", FinancialCode.Value, FinancialMonth.Value, "", detailAction, False) Then
            ' If writing the audit record fails, the method returns False before the detail insert
            ' runs.
            Return False
        Else
            ' The FinancialYear parameter was created with the name @CompanyID, so it carries
            ' gCompanyID. FinancialCode is the @FiscalYear parameter.
            FinancialYear.Value = gCompanyID
            FinancialCode.Value = inForm.cmbFinancialYear.SelectedValue
            FinancialMonth.Value = inForm.cmbPeriod.SelectedValue
            ' Both amounts are passed through IsDBNumberNull before being sent as NVarChar
            ' parameters.
            HistoryAdjust.Value = IsDBNumberNull(inForm.txtHistoricalAdj.Text)
            ClosingBal.Value = IsDBNumberNull(inForm.txtClosing.Text)
            Call gf_ExecuteStoredProcedure(CommandType.StoredProcedure, spName, _
                    FinancialYear, _
                    FinancialCode, _
                    FinancialMonth, _
                    finParam, _
                    HistoryAdjust, _
                    ClosingBal, _
                    Nothing)
            ' True is returned only once the detail insert call is reached. This method has no
            ' handler outside the delete stage, so other exceptions reach the caller.
            gf_SaveRecord = True


        End If
    End Function


    ''' <summary>
    ''' Deletes the detail row for the account, year and period selected on the form. The audit
    ''' record is written first, holding the row's description. Returns True on success, and False
    ''' if the audit insert fails or an exception is handled.
    ''' </summary>
    Overloads Function gf_DeleteRecord(ByRef inForm As Object) As Boolean

        Dim OriginalDeferredIncome As String
        Dim CompanyId As SqlParameter
        Dim FinancialYear As SqlParameter
        Dim FinancialMonth As SqlParameter
        Dim FinancialCode As SqlParameter
        Dim spName As String

        Try
            OriginalDeferredIncome = ""

            CompanyId = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            FinancialYear = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)

            FinancialMonth = New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            FinancialCode = New SqlParameter("@AccCode", SqlDbType.Int)
            spName = "Finproc_Trx_DeferredIncomeTDDelete"

            ' The account code comes from the description combo's SelectedValue, so only a
            ' description bound from the list resolves to a code.
            FinancialCode.Value = inForm.cmbItemDesc.SelectedValue
            CompanyId.Value = gCompanyID
            FinancialYear.Value = inForm.cmbFinancialYear.SelectedValue
            FinancialMonth.Value = inForm.cmbPeriod.SelectedValue
            ' The description is read before the delete, while the row is still there, so the
            ' audit can record what was removed.
            OriginalDeferredIncome = gf_RetrieveRecord(FinancialCode.Value, FinancialMonth.Value)
            'insert audit trail

            If Not gf_AuditTrialInsert(inForm.Name, "", "", "", "", "", "", OriginalDeferredIncome, "", "", gCurrentYear, FinancialMonth.Value, "", "Delete", False) Then
                ' A failed audit insert stops the method before the delete procedure runs.
                Return False
            End If
            Call gf_ExecuteStoredProcedure(CommandType.StoredProcedure, spName, CompanyId, FinancialYear, FinancialMonth, FinancialCode)
            gf_DeleteRecord = True
        Catch myException As Exception
            gclsError.gf_ErrorHandler(myException, True)
        End Try

    End Function

    ''' <summary>
    ''' Moves the period combo to the next period after the highest one saved for the selected
    ''' account in gCurrentYear. If saves reach period 5 of 12, it selects 6. If they reach 12, the
    ''' maximum, it stays on 12. With no saved rows the selection is left unchanged.
    ''' </summary>
    Private Sub retrieveNextPeriod(ByRef inform As Object)
        Dim rsTemp As DataSet
        Dim rsTable As DataTable
        Dim MaxPeriod As String
        Dim sMaxMonth As String
        Dim sMonth As String
        Dim sysParam As Object
        Try


            MaxPeriod = retrieveMaxPeriod("")
            ' The query text is held in an Object variable and passed to gf_ExecuteDataset like a
            ' string.
            sysParam = "SELECT MAX(CAST(FiscalMonth AS int)) As MaxMonth FROM Trx_DeferredIncomeTD " & _
                        "WHERE CompanyID ='" & gCompanyID & "' " & _
                        "AND FiscalYear ='" & gCurrentYear & "' AND AccCode ='" & inform.cmbItemDesc.SelectedValue & "'"
            rsTemp = gf_ExecuteDataset(sysParam)
            sMonth = inform.cmbPeriod.SelectedValue

            rsTable = rsTemp.Tables(0)
            If rsTable.Rows.Count > 0 Then
                ' MAX returns one row holding NULL when nothing is saved, so the row count alone
                ' cannot detect that case.
                If Not IsDBNull(rsTable.Rows(0)("MaxMonth")) Then
                    sMaxMonth = rsTable.Rows(0)("MaxMonth")
                    ' The comparison is between strings, so the stored maximum must match
                    ' retrieveMaxPeriod's text exactly for the stay-on-last-period branch to
                    ' apply.
                    If sMaxMonth <> MaxPeriod Then
                        sMonth = CInt(sMaxMonth) + 1
                        inform.cmbPeriod.SelectedValue = sMonth
                    Else
                        inform.cmbPeriod.SelectedValue = sMaxMonth
                    End If

                End If

            End If

            rsTable = Nothing
        Catch myException As Exception
            gclsError.gf_ErrorHandler(myException, True)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the account code as text when a detail row exists for AccCode, gCurrentYear and
    ''' sMonth. Returns "" when there is no such row or when an exception is handled.
    ''' </summary>
    Function gf_CheckAccCode(ByRef inForm As Object, ByRef AccCode As Integer, ByRef sMonth As String) As Object
        Try

            Dim accCD As String = ""
            Dim rsTemp As DataSet
            Dim rsTable As DataTable
            Dim strsql As String = "select M_AccCode.AccCode, Trx_DeferredIncomeTD.FiscalYear,Trx_DeferredIncomeTD.FiscalMonth,Trx_DeferredIncomeTD.HistoricalAdjustment, Trx_DeferredIncomeTD.ClosingBalance from Trx_DeferredIncomeTD Inner Join M_AccCode  On Trx_DeferredIncomeTD.AccCode = M_AccCode.AccCode Where Trx_DeferredIncomeTD.CompanyID ='" & gCompanyID & "' AND Trx_DeferredIncomeTD.FiscalYear ='" & gCurrentYear & "' AND Trx_DeferredIncomeTD.AccCode='" & AccCode & "' AND CAST(FiscalMonth as int)= '" & sMonth & "'"
            rsTemp = gf_ExecuteDataset(strsql)
            rsTable = rsTemp.Tables(0)
            If rsTable.Rows.Count > 0 Then
                accCD = rsTable.Rows(0)("AccCode")
            End If
            rsTable = Nothing
            Return accCD
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            Return ""
        End Try


    End Function

    ''' <summary>
    ''' Finds the account code for the typed description among B-3 accounts that have a detail row
    ''' in gCurrentYear. No match gives "0", the value gf_SaveRecord treats as a new account; an
    ''' exception gives "".
    ''' </summary>
    Function gf_CheckAccCodeChanged(ByRef inForm As Object) As String
        Try

            Dim accCD As String = ""
            Dim rsTemp As DataSet
            Dim rsTable As DataTable
            Dim selectedDesc As String = inForm.cmbItemDesc.Text
            ' Doubling single quotes keeps a description that contains an apostrophe inside the
            ' SQL string literal.
            selectedDesc = selectedDesc.Replace("'", "''")
            ' Reads with NOLOCK on both tables. Matching is by description, so the first row
            ' returned decides the code if several accounts share a description.
            Dim strsql As String = "SELECT B.AccCode, A.FiscalYear, A.FiscalMonth,A.HistoricalAdjustment, A.ClosingBalance " & _
                                                "FROM Trx_DeferredIncomeTD A WITH (NOLOCK) " & _
                                                "INNER JOIN M_AccCode B WITH (NOLOCK) ON A.AccCode = B.AccCode " & _
                                                "WHERE A.CompanyID ='" & gCompanyID & "' AND A.FiscalYear ='" & gCurrentYear & "' AND " & _
                                                "      B.GroupType='B-3' AND B.Description='" & selectedDesc & "'"
            rsTemp = gf_ExecuteDataset(strsql)
            rsTable = rsTemp.Tables(0)
            If rsTable.Rows.Count > 0 Then
                accCD = rsTable.Rows(0)("AccCode")
            Else
                accCD = 0
            End If
            rsTable = Nothing
            Return accCD
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            Return ""
        End Try


    End Function

    ''' <summary>
    ''' Returns the account description for sFinCode and sFiscalMonth in gCurrentYear. It returns ""
    ''' when no row matches or any exception occurs. Unlike the other joins here, this one also
    ''' matches CompanyID between the two tables.
    ''' </summary>
    Private Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, ByRef sFiscalMonth As String) As String


        Dim strsql As String
        Dim objDs As DataSet

        Try

            gf_RetrieveRecord = ""
            objDs = New DataSet
            strsql = "SELECT Description" _
                   & " FROM Trx_DeferredIncomeTD A WITH (NOLOCK) INNER JOIN M_AccCode B WITH (NOLOCK) ON" _
                   & "      A.AccCode = B.AccCode And A.CompanyID = B.CompanyID" _
                   & " WHERE A.CompanyID = '" & gCompanyID & "'"


            strsql = strsql & " AND A.AccCode = '" & sFinCode & "'" _
                            & " AND       FiscalYear = '" & gCurrentYear & "'" _
                            & " AND CAST(FiscalMonth AS INT) = '" & sFiscalMonth & "' "

            objDs = gf_ExecuteDataset(strsql)

            'rtn the actual description, which is original description
            With objDs
                ' Both the table count and the row count are checked before reading, so an empty
                ' result leaves the "" set above.
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            gf_RetrieveRecord = .Rows(0).Item("Description")
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            gf_RetrieveRecord = ""
        End Try

    End Function

    ''' <summary>
    ''' blnIsSave chooses between the save and delete permission checks for the "SingleIncomeExp"
    ''' form key and the current UserGroupId. Any exception is reported and returns False, which
    ''' denies the action.
    ''' </summary>
    Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean
        Try
            gf_ValidateUserSecurities = True
            If blnIsSave = True Then
                gf_ValidateUserSecurities = gf_ValidateAllowSaveForm("SingleIncomeExp", UserGroupId)
            Else
                gf_ValidateUserSecurities = gf_ValidateAllowDeleteForm("SingleIncomeExp", UserGroupId)
            End If

        Catch myException As Exception
            gclsError.gf_ErrorHandler(myException, False)
            gf_ValidateUserSecurities = False

        End Try
    End Function
End Class
