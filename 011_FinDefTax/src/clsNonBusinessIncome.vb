Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms

''' <summary>
''' Records non-business income per account code and fiscal period for the current company and year,
''' working on a form passed in as a late-bound Object. Initialization fills the grid and combo
''' boxes. Retrieval adds up earlier periods and the prior year's period-99 closing balance, then
''' derives the income and liabilities boxes. Saving first makes sure the account row exists, then
''' replaces any row for the same period by deleting and reinserting it, writing an audit entry
''' before the insert. All queries are scoped by the globals gCompanyID and gCurrentYear, and
''' gTransactionYearType decides whether periods are shown.
''' </summary>
Public Class clsNonBusinessIncome
    Inherits clsData

    ''' <summary>
    ''' The parameterless overrides satisfy clsData's members; their bodies are empty, so they
    ''' return False, or Nothing for the DataSet, and the form-taking overloads below do the real
    ''' work.
    ''' </summary>
    Public Overrides Function gf_DeleteRecord() As Boolean

    End Function

    ''' <summary>
    ''' Empty override; the overload taking the form is the one that fills the controls.
    ''' </summary>
    Public Overrides Function gf_IntializeForm() As Boolean

    End Function

    ''' <summary>
    ''' Empty override returning Nothing; retrieval goes through the overloads that take the form or
    ''' an account code.
    ''' </summary>
    Public Overrides Function gf_RetrieveRecord() As System.Data.DataSet

    End Function

    ''' <summary>
    ''' Empty override returning False; saving goes through the overload that takes the form and
    ''' account code.
    ''' </summary>
    Public Overrides Function gf_SaveRecord() As Boolean

    End Function

    ''' <summary>
    ''' Empty override returning False; validation goes through the overload that takes the form.
    ''' </summary>
    Public Overrides Function gf_Validate() As Boolean

    End Function

    ''' <summary>
    ''' Starts as True and turns False only when no item description was typed or picked; the
    ''' message is attached to the combo through the main window's ErrorProvider.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef inForm As Object) As Boolean
        Try
            gf_Validate = True

            If inForm.cmbItemDesc.Text = "" Then
                mdiMain.ErrorProvider.SetError(inForm.cmbItemDesc, clsError.resourcesError.GetString("FinanceLeaveItemDesc"))
                gf_Validate = False
            End If
        Catch ex As Exception
            ' The False argument is passed to the shared handler; the function keeps whatever
            ' result it had reached when the exception occurred.
            gclsError.gf_ErrorHandler(ex, False)
        End Try

    End Function

    ''' <summary>
    ''' Fills four controls in order: the grid of existing rows, the year list, the account (item)
    ''' list and the period list. Each DataSet is disposed once its table is bound.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef inForm As Object) As Boolean
        Dim rsTmp As DataSet
        Dim strSQL As String

        '-----------------To Retrieve Data from Table-------------------
        strSQL = "Select M_AccCode.Description, Trx_NonBusinessIncome.* " & _
                 "From Trx_NonBusinessIncome INNER JOIN M_AccCode " & _
                 " ON Trx_NonBusinessIncome.AccCode = M_AccCode.AccCode " & _
                 "Where Trx_NonBusinessIncome.CompanyID = '" & gCompanyID & "' " & _
                 "AND  M_AccCode.CompanyID = '" & gCompanyID & "' " & _
                 "AND CAST(Trx_NonBusinessIncome.FiscalMonth as int)<> '99' " & _
                 "AND Trx_NonBusinessIncome.FiscalYear = '" & gCurrentYear & "' ORDER BY CAST(Trx_NonBusinessIncome.FiscalMonth as int)"

        ' The grid query excludes period 99, which the retrieval method reads from the previous
        ' year as the closing balance carried forward, so only ordinary months are listed, sorted
        ' numerically rather than as text.
        rsTmp = clsConnection.gf_ExecuteDataset(strSQL)
        inForm.dgNonBusinessIncome.DataSource = rsTmp.Tables(0)
        inForm.dgNonBusinessIncome.Refresh()

        ' Key columns stay in the bound table but are hidden; year, period and description are
        ' moved to the first three display positions.
        inForm.dgNonBusinessIncome.Columns("CompanyID").Visible = False
        inForm.dgNonBusinessIncome.Columns("AccCode").Visible = False
        inForm.dgNonBusinessIncome.Columns("FiscalYear").Visible = False
        inForm.dgNonBusinessIncome.Columns("Description").HeaderText = "Description"
        inForm.dgNonBusinessIncome.Columns("FiscalMonth").HeaderText = "Period"
        inForm.dgNonBusinessIncome.Columns("HistoricalAdjustment").HeaderText = "Historical Adjustment"
        inForm.dgNonBusinessIncome.Columns("IncomeCurrentYear").HeaderText = "Income Current Year"
        inForm.dgNonBusinessIncome.Columns("ClosingBalance").HeaderText = "Closing Balance"
        inForm.dgNonBusinessIncome.Columns("TaxAtSource").HeaderText = "Tax At Source"

        inForm.dgNonBusinessIncome.Columns("FiscalYear").DisplayIndex = 0
        inForm.dgNonBusinessIncome.Columns("FiscalMonth").DisplayIndex = 1
        inForm.dgNonBusinessIncome.Columns("Description").DisplayIndex = 2
        rsTmp.Dispose()


        '-----------------To Retrieve Year-------------------
        rsTmp = clsConnection.gf_ExecuteDataset("Select FiscalYear From M_Year Where CompanyID ='" & gCompanyID & "'")
        ' DropDownList limits the year to values loaded from M_Year, and the selection starts at
        ' the global current year.
        inForm.cmbYear.DropDownStyle = ComboBoxStyle.DropDownList
        inForm.cmbYear.DataSource = rsTmp.Tables(0)
        inForm.cmbYear.DisplayMember = rsTmp.Tables(0).Columns(0).ToString
        inForm.cmbYear.ValueMember = rsTmp.Tables(0).Columns(0).ToString
        inForm.cmbYear.SelectedValue = gCurrentYear

        rsTmp.Dispose()

        '------------------------Category-----------------------
        rsTmp = clsConnection.gf_ExecuteDataset("select AccCode, Description from M_AccCode Where CompanyID ='" & gCompanyID & "' AND GroupType = 'E'  ORDER BY Description ")

        ' DropDown, unlike the year and period lists, lets the user type a description that is not
        ' in M_AccCode; gf_SaveRecord then creates the account through the insert procedure.
        inForm.cmbItemDesc.DropDownStyle = ComboBoxStyle.DropDown

        inForm.cmbItemDesc.DataSource = rsTmp.Tables(0)
        inForm.cmbItemDesc.DisplayMember = rsTmp.Tables(0).Columns(1).ToString
        ' Only accounts of GroupType 'E' are offered; the description is displayed and the AccCode
        ' is the value that retrieval and deletion read through SelectedValue.
        inForm.cmbItemDesc.ValueMember = rsTmp.Tables(0).Columns(0).ToString
        rsTmp.Dispose()


        '-----------------To Retrieve Period-------------------
        rsTmp = clsConnection.gf_ExecuteDataset("Select FiscalMonth From M_Period Where CompanyID ='" & gCompanyID & "' " & _
                                  "AND FiscalYear ='" & gCurrentYear & "'Order by CAST(FiscalMonth AS int)")
        inForm.cmbPeriod.DropDownStyle = ComboBoxStyle.DropDownList
        inForm.cmbPeriod.DataSource = rsTmp.Tables(0)
        inForm.cmbPeriod.DisplayMember = rsTmp.Tables(0).Columns(0).ToString
        inForm.cmbPeriod.ValueMember = rsTmp.Tables(0).Columns(0).ToString

        ' In "YEAR" mode the period controls are hidden and the period is forced to the value from
        ' retrieveMaxPeriod(""), so every entry goes to that single period.
        If gTransactionYearType = "YEAR" Then
            inForm.cmbPeriod.Visible = False
            inForm.lblPeriod.Visible = False
            inForm.cmbPeriod.Text = clsExtended.retrieveMaxPeriod("")
        Else
            inForm.cmbPeriod.Visible = True
            inForm.lblPeriod.Visible = True
        End If

        ' Clears any validation marks left from earlier edits once the form is reloaded.
        mdiMain.ErrorProvider.Clear()

    End Function

    ''' <summary>
    ''' Fills the form for one account and month using three queries: sums of all earlier months
    ''' this year, the row for the month itself, and the previous year's period-99 closing balance.
    ''' From these it derives brought-forward balance, income and liabilities.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef inForm As Object, ByRef AccCode As Integer, ByVal sMonth As String, Optional ByRef sRetType As String = "") As Boolean
        Try
            Dim nResult As String
            Dim sqlstr As String
            Dim rsTemp As DataSet
            Dim dtTempData As DataTable
            Dim nOpeningBalance As Integer
            Dim nClosingBalance As Integer
            Dim strCurrentYear As String
            Dim strCurrentMonth As String
            Dim dtType As DataTable

            ' With "NextPeriod" the period combo is first moved to the next period after the last
            ' one recorded for the account, and that month replaces the caller's sMonth.
            If sRetType = "NextPeriod" Then
                retrieveNextPeriod(inForm)
                sMonth = inForm.cmbPeriod.SelectedValue
            End If

            ' Sums every month strictly before sMonth for this account and year. For sMonth 4 it
            ' adds months 1 to 3, and ISNULL turns an empty sum into 0.
            sqlstr = "SELECT M_AccCode.AccCode," &
                "ISNULL(SUM(Trx_NonBusinessIncome.HistoricalAdjustment),0) AS HistoricalAdjustment, " &
                "ISNULL(SUM(Trx_NonBusinessIncome.IncomeCurrentYear),0) AS IncomeCurrentYear, " &
                "ISNULL(SUM(Trx_NonBusinessIncome.TaxAtSource),0) AS TaxAtSource " &
                "FROM Trx_NonBusinessIncome " &
                "Inner Join M_AccCode " &
                "On Trx_NonBusinessIncome.AccCode = M_AccCode.AccCode " &
                "Where Trx_NonBusinessIncome.CompanyID ='" & gCompanyID & "' " &
                "AND  M_AccCode.CompanyID = '" & gCompanyID & "' " &
                "AND Trx_NonBusinessIncome.FiscalYear ='" & gCurrentYear & "' " &
                "AND Trx_NonBusinessIncome.AccCode='" & AccCode & "' " &
                "AND CAST(Trx_NonBusinessIncome.FiscalMonth AS int) < '" & sMonth & "' " &
                "GROUP BY M_AccCode.AccCode"

            rsTemp = clsConnection.gf_ExecuteDataset(sqlstr)

            ' Preset to zero so the brought-forward boxes are not left with an old account's
            ' values when the query returns no table.
            inForm.txtBfCurrentYear.Text = 0
            inForm.txtBfTaxAtSource.Text = 0

            If rsTemp.Tables.Count > 0 Then
                dtTempData = rsTemp.Tables(0)
                If rsTemp.Tables(0).Rows.Count > 0 Then
                    inForm.txtBfCurrentYear.Text = FormatNumber(dtTempData.Rows(0).Item("IncomeCurrentYear"), 0)
                    inForm.txtBfTaxAtSource.Text = FormatNumber(dtTempData.Rows(0).Item("TaxAtSource"), 0)
                    ' The summed historical adjustments of earlier months become the opening
                    ' balance. The variable stays at 0 when no table or row comes back.
                    nOpeningBalance = FormatNumber(dtTempData.Rows(0).Item("HistoricalAdjustment"), 0)
                Else
                    inForm.txtBfCurrentYear.Text = 0
                    inForm.txtBfTaxAtSource.Text = 0
                    nOpeningBalance = 0
                End If
                dtTempData = Nothing
            End If


            sqlstr = "select M_AccCode.AccCode, Trx_NonBusinessIncome.FiscalYear," &
                    "Trx_NonBusinessIncome.FiscalMonth, " &
                    "Trx_NonBusinessIncome.HistoricalAdjustment," &
                    "Trx_NonBusinessIncome.IncomeCurrentYear, " &
                    "Trx_NonBusinessIncome.ClosingBalance ," &
                    "Trx_NonBusinessIncome.TaxAtSource " &
                    "from Trx_NonBusinessIncome " &
                    "Inner Join M_AccCode " &
                    "On Trx_NonBusinessIncome.AccCode = M_AccCode.AccCode " &
                    "Where Trx_NonBusinessIncome.CompanyID ='" & gCompanyID & "' " &
                    "AND  M_AccCode.CompanyID = '" & gCompanyID & "' " &
                    "AND Trx_NonBusinessIncome.FiscalYear ='" & gCurrentYear & "' " &
                    "AND Trx_NonBusinessIncome.AccCode='" & AccCode & "' " &
                    "AND CAST(Trx_NonBusinessIncome.FiscalMonth AS int) = '" & sMonth & "'"

            ' The second query fetches the stored row for exactly sMonth; the first row found
            ' fills all the detail boxes.
            rsTemp.Dispose()
            rsTemp = clsConnection.gf_ExecuteDataset(sqlstr)
            dtTempData = rsTemp.Tables(0)

            If dtTempData.Rows.Count > 0 Then
                inForm.cmbItemDesc.SelectedValue = dtTempData.Rows(0).Item("AccCode")
                inForm.cmbYear.SelectedValue = dtTempData.Rows(0).Item("FiscalYear")
                inForm.cmbPeriod.SelectedValue = dtTempData.Rows(0).Item("FiscalMonth")
                inForm.txtHistoricalAdj.Text = FormatNumber(dtTempData.Rows(0).Item("HistoricalAdjustment"), 0)
                inForm.txtCurrentYear.Text = FormatNumber(dtTempData.Rows(0).Item("IncomeCurrentYear"), 0)
                inForm.txtClosingBalance.Text = FormatNumber(dtTempData.Rows(0).Item("ClosingBalance"), 0)
                inForm.txtTaxAtSource.Text = FormatNumber(dtTempData.Rows(0).Item("TaxAtSource"), 0)

                ' A month that has its own historical adjustment does not also carry earlier
                ' months' adjustments into the opening balance; nOpeningBalance is reset to 0.
                If inForm.txtHistoricalAdj.Text <> 0 Then
                    nOpeningBalance = 0
                End If
            Else
                ' No row for this month, so the detail boxes are zeroed to keep the later CDbl
                ' arithmetic from working on blanks.
                inForm.txtClosingBalance.Text = 0
                inForm.txtHistoricalAdj.Text = 0
                inForm.txtCurrentYear.Text = 0
                inForm.txtClosingBalance.Text = 0
                inForm.txtTaxAtSource.Text = 0
            End If
            dtTempData = Nothing

            ' Totals are brought-forward plus this month. For example, brought-forward income 1000
            ' and current 2000 give 3000.
            inForm.txtTotCurrentYear.Text = CDbl(inForm.txtBfCurrentYear.Text) + CDbl(inForm.txtCurrentYear.Text)
            inForm.txtTotTaxAtSource.Text = CDbl(inForm.txtBfTaxAtSource.Text) + CDbl(inForm.txtTaxAtSource.Text)

            If gTransactionYearType <> "YEAR" Then
                ' Both branches ask for the previous financial year; only strCurrentYear is used
                ' by the next query.
                strCurrentYear = clsExtended.retrievePreviousFinancialYear()
                strCurrentMonth = clsExtended.retrieveMaxPeriod(strCurrentYear)
            Else
                strCurrentYear = clsExtended.retrievePreviousFinancialYear()
                strCurrentMonth = clsExtended.retrieveMaxPeriod(strCurrentYear)
            End If

            ' Period 99 of the previous financial year holds the closing balance that is carried
            ' into this year's balance brought forward.
            sqlstr = "select ClosingBalance " &
                    "from Trx_NonBusinessIncome " &
                    "Inner Join M_AccCode " &
                    "On Trx_NonBusinessIncome.AccCode = M_AccCode.AccCode " &
                    "Where Trx_NonBusinessIncome.AccCode='" & AccCode & "' " &
                    "AND CAST(Trx_NonBusinessIncome.FiscalMonth as int)= '99' " &
                    "AND Trx_NonBusinessIncome.FiscalYear = '" & strCurrentYear & "' " &
                    "AND Trx_NonBusinessIncome.CompanyID = '" & gCompanyID & "' " &
                    "AND M_AccCode.CompanyID = '" & gCompanyID & "'"


            rsTemp.Dispose()
            rsTemp = clsConnection.gf_ExecuteDataset(sqlstr)
            dtType = rsTemp.Tables(0)

            If dtType.Rows.Count > 0 Then
                ' Missing previous-year data counts as zero. nResult is a String, so the addition
                ' below converts it to a number.
                nResult = dtType.Rows(0).Item("ClosingBalance")
            Else
                nResult = 0
            End If
            dtType = Nothing

            ' Balance b/f = opening balance + previous year's closing. For example, 500 + 2000
            ' gives 2500.
            inForm.txtBalBF.Text = nOpeningBalance + nResult
            ' Income = balance b/f + historical adjustment + total current year − closing balance.
            ' With 2500 + 0 + 3000 − 1500 it shows 4000.
            inForm.txtIncome.Text = FormatNumber(CDbl(inForm.txtBalBF.Text) + CDbl(inForm.txtHistoricalAdj.Text) + CDbl(inForm.txtTotCurrentYear.Text) - CDbl(inForm.txtClosingBalance.Text), 0)
            ' Liabilities = closing − balance b/f − historical adjustment, so 1500 − 2500 − 0
            ' gives −1000. The −1 digits argument uses the locale's default decimals.
            inForm.txtLiabilities.Text = FormatNumber(CDbl(inForm.txtClosingBalance.Text) - CDbl(inForm.txtBalBF.Text) - CDbl(inForm.txtHistoricalAdj.Text), -1)
            gf_RetrieveRecord = True

        Catch ex As Exception
            Call gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Function

    ''' <summary>
    ''' Saves in two phases. First the account master row is updated or inserted. Then the
    ''' transaction row for the selected year and period is written, deleting any existing one
    ''' first, so an edit is a delete followed by an insert.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef inForm As Object, ByRef AccCode As String) As Boolean

        Dim mCurrentData As String
        Dim rstmp As DataSet
        Dim strSQL As String = ""
        Dim procName As String
        Dim mLastData As String = ""

        ' One parameter set serves the account procedures and another the transaction procedures.
        ' Each set has its own @CompanyID parameter because a SqlParameter can belong to only one
        ' command's collection.
        Dim pAccCodeRtn As New SqlParameter("@AccCodeRtn", SqlDbType.Int)
        Dim pCompanyID As New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
        Dim pDesc As New SqlParameter("@Description", SqlDbType.NVarChar, 100)
        Dim pGroupType As New SqlParameter("@GroupType", SqlDbType.NVarChar, 20)


        Dim pCompanyID2 As New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
        Dim pFiscalYear As New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
        Dim pFiscalMonth As New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
        Dim pHistoricalAdjustment As New SqlParameter("@HistoricalAdjustment", SqlDbType.NVarChar, 20)
        Dim pIncomeCurrentYear As New SqlParameter("@IncomeCurrentYear", SqlDbType.NVarChar, 20)
        Dim pClosingBalance As New SqlParameter("@ClosingBalance", SqlDbType.NVarChar, 20)
        Dim pTaxAtSource As New SqlParameter("@TaxAtSource", SqlDbType.NVarChar, 20)
        Dim pAccCode As New SqlParameter("@AccCode", SqlDbType.Int, 20)


        ' An existing M_AccCode row for this company and code chooses the update procedure;
        ' otherwise the insert procedure is used.
        rstmp = clsConnection.gf_ExecuteDataset("Select * From M_AccCode Where CompanyID ='" & gCompanyID & "' AND AccCode ='" & AccCode & "'")

        If rstmp.Tables(0).Rows.Count > 0 Then
            procName = "Finproc_M_AccCodeUpdate"
            pAccCode.Value = AccCode
            AccCode = AccCode
        Else
            procName = "Finproc_M_AccCodeInsert"
            ' For the insert procedure, @AccCodeRtn is an output parameter from which the new
            ' account's code is read later.
            pAccCodeRtn.Direction = ParameterDirection.Output
            pAccCode.Value = "0"
        End If

        pCompanyID.Value = gCompanyID
        pDesc.Value = inForm.cmbItemDesc.Text
        pGroupType.Value = "E"

        'SP cal
        clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, procName, New SqlParameter() {pCompanyID, pDesc, pGroupType, pAccCode, IIf(AccCode = "0", pAccCodeRtn, Nothing)})

        rstmp.Dispose()
        'For Update function only
        rstmp = clsConnection.gf_ExecuteDataset("Select * From Trx_NonBusinessIncome Where CompanyID ='" & gCompanyID & "' " &
                                  "AND AccCode ='" & AccCode & "' " &
                                  "AND CAST(FiscalMonth as int)= '" & inForm.cmbPeriod.SelectedValue & "' " &
                                  "AND FiscalYear ='" & inForm.cmbYear.SelectedValue & "'")


        If rstmp.Tables(0).Rows.Count > 0 Then
            Try
                procName = "Finproc_Trx_NonBusinessIncomeDelete"
                If AccCode = "0" Then
                    ' When the account was just created, its code comes back in the output
                    ' parameter; otherwise the string code is converted to Int for the procedure.
                    pAccCode.Value = pAccCodeRtn.Value
                Else
                    pAccCode.Value = CInt(AccCode)
                End If
                ' The two-argument call binds to the private overload, which returns the
                ' description stored for that account and month before it is deleted.
                mLastData = gf_RetrieveRecord(pAccCode.Value, inForm.cmbPeriod.SelectedValue)
                ' "Update" is what is sent as the action to the audit trail entry; the old row is
                ' then removed so the insert below does not create a duplicate.
                strSQL = "Update"
                pCompanyID.Value = gCompanyID
                pFiscalYear.Value = inForm.cmbYear.SelectedValue
                pFiscalMonth.Value = inForm.cmbPeriod.SelectedValue
                clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, procName, New SqlParameter() {pCompanyID, pFiscalYear, pFiscalMonth, pAccCode})

            Catch ex As Exception
                gclsError.gf_ErrorHandler(ex, True)
            End Try
        Else
            ' No existing row, so only year and period are set for the audit trail, which records
            ' "Insert".
            strSQL = "Insert"
            pFiscalYear.Value = inForm.cmbYear.SelectedValue
            pFiscalMonth.Value = inForm.cmbPeriod.SelectedValue
        End If

        ' If the audit trail call returns False, the save stops and returns False before the new
        ' row is inserted.
        If clsExtended.gf_AuditTrialInsert(inForm.Name, "", "", "", "", "", "", pDesc.Value, "", "", pFiscalYear.Value, pFiscalMonth.Value, "", strSQL, False) = False Then
            Return (False)
        End If

        'SP cal
        procName = "Finproc_Trx_NonBusinessIncomeInsert"

        ' The same code choice is made again because the insert needs the account's integer code
        ' whether or not the delete branch ran.
        If AccCode = "0" Then
            pAccCode.Value = pAccCodeRtn.Value
        Else
            pAccCode.Value = CInt(AccCode)
        End If
        pCompanyID2.Value = gCompanyID
        pFiscalYear.Value = inForm.cmbYear.SelectedValue
        pFiscalMonth.Value = inForm.cmbPeriod.SelectedValue
        ' Amounts are passed through IsDBNumberNull and sent as NVarChar parameters; the procedure
        ' receives them as text.
        pHistoricalAdjustment.Value = clsExtended.IsDBNumberNull(inForm.txtHistoricalAdj.Text)
        pIncomeCurrentYear.Value = clsExtended.IsDBNumberNull(inForm.txtCurrentYear.Text)
        pClosingBalance.Value = clsExtended.IsDBNumberNull(inForm.txtClosingBalance.Text)
        pTaxAtSource.Value = clsExtended.IsDBNumberNull(inForm.txtTaxAtSource.Text)

        clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, procName, New SqlParameter() {pCompanyID2, pFiscalYear, pFiscalMonth, pAccCode, pHistoricalAdjustment, pIncomeCurrentYear, pClosingBalance, pTaxAtSource, Nothing})
        gf_SaveRecord = True
    End Function

    ''' <summary>
    ''' Deletes the row for the account, year and period currently selected on the form, after
    ''' writing an audit entry.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef inForm As Object) As Boolean
        Try

            Dim mCurrentData As String
            Dim strSQL As String = ""
            Dim procName As String

            Dim pAccCode As New SqlParameter("@AccCode", SqlDbType.Int)
            Dim pCompanyID As New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            Dim pFiscalYear As New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            Dim pFiscalMonth As New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)

            'SP cal
            procName = "Finproc_Trx_NonBusinessIncomeDelete"

            ' The account comes from the item combo's SelectedValue (AccCode), not from its text,
            ' so a typed but unsaved description has no code.
            pAccCode.Value = inForm.cmbItemDesc.SelectedValue
            pCompanyID.Value = gCompanyID
            pFiscalYear.Value = inForm.cmbYear.SelectedValue
            pFiscalMonth.Value = inForm.cmbPeriod.SelectedValue

            ' The description is read first, because after the delete the private lookup would
            ' find no row and return "".
            mCurrentData = gf_RetrieveRecord(pAccCode.Value, pFiscalMonth.Value)

            ' The audit entry uses gCurrentYear while the delete uses the year chosen in the
            ' combo. If the audit fails, nothing is deleted and False is returned.
            If clsExtended.gf_AuditTrialInsert(inForm.Name, "", "", "", "", "", "", mCurrentData, "", "", gCurrentYear, pFiscalMonth.Value, "", "Delete", False) = False Then
                Return (False)
            End If

            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, procName, New SqlParameter() {pCompanyID, pFiscalYear, pFiscalMonth, pAccCode})
            gf_DeleteRecord = True
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function


    ''' <summary>
    ''' Moves the period combo to the period after the highest month recorded for the selected
    ''' account this year. If that month already equals the last period, the combo stays on it.
    ''' </summary>
    Private Sub retrieveNextPeriod(ByRef inform As Object)
        Dim sqlstr As String
        Dim rsTemp As DataSet
        Dim dtTemp As DataTable
        Dim sNextMonth As String
        Dim sMonth As String
        Dim strCurMonth As String



        Try

            strCurMonth = clsExtended.retrieveMaxPeriod("")
            sqlstr = "SELECT MAX(CAST(FiscalMonth AS int)) As MaxMonth " &
                    "FROM Trx_NonBusinessIncome WHERE CompanyID ='" & gCompanyID & "' " &
                    "AND FiscalYear ='" & gCurrentYear & "' " &
                    "AND AccCode ='" & inform.cmbItemDesc.SelectedValue & "'"

            rsTemp = clsConnection.gf_ExecuteDataset(sqlstr)
            ' sMonth starts as the current selection, so with no rows the MAX is DBNull and the
            ' combo is left unchanged.
            sMonth = inform.cmbPeriod.SelectedValue
            dtTemp = rsTemp.Tables(0)
            If dtTemp.Rows.Count > 0 Then
                If Not IsDBNull(dtTemp.Rows(0).Item("MaxMonth")) Then
                    sNextMonth = dtTemp.Rows(0).Item("MaxMonth")

                    ' Compares as strings against the last period. For example, with max month 3
                    ' and last period 12 the combo moves to 4; with max 12 it stays on 12.
                    If sNextMonth <> strCurMonth Then
                        sMonth = CInt(sNextMonth) + 1
                        inform.cmbPeriod.SelectedValue = sMonth
                    Else
                        inform.cmbPeriod.SelectedValue = sNextMonth
                    End If
                End If
            End If
            dtTemp = Nothing
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the AccCode text when a row already exists for this account, month and current year,
    ''' and "" when none exists or the query fails. Callers can treat a non-empty result as a
    ''' duplicate.
    ''' </summary>
    Public Function gf_CheckCode(ByRef inForm As Object, ByVal sMonth As String, ByVal AccCode As String) As String
        Dim dtTemp As DataTable
        Dim rsTemp As DataSet
        Dim strSQL As String
        Dim ErrMsg As String
        Try
            ErrMsg = ""
            strSQL = "SELECT B.AccCode " &
                    "FROM Trx_NonBusinessIncome A WITH (NOLOCK) " &
                    "INNER JOIN M_AccCode B WITH (NOLOCK) " &
                    "ON A.AccCode = B.AccCode " &
                    "WHERE A.CompanyID ='" & gCompanyID & "' " &
                    "AND B.CompanyID='" & gCompanyID & "' " &
                    "AND       A.FiscalYear ='" & gCurrentYear & "' " &
                    "AND A.AccCode='" & AccCode & "' " &
                    "AND       CAST(A.FiscalMonth as int) = '" & sMonth & "'"

            rsTemp = clsConnection.gf_ExecuteDataset(strSQL)
            dtTemp = rsTemp.Tables(0)
            ' Only the first matching row matters; any match is enough to report the code.
            If dtTemp.Rows.Count > 0 Then
                ErrMsg = dtTemp.Rows(0).Item("AccCode")
            End If
            dtTemp = Nothing
        Catch ex As Exception
            ErrMsg = ""
            gclsError.gf_ErrorHandler(ex, False)
        End Try

        Return (ErrMsg)
    End Function

    ''' <summary>
    ''' Maps the typed item description to the code of an 'E' account that already has rows this
    ''' year, returning 0 when there is no such account or an error occurs.
    ''' </summary>
    Public Function gf_CheckCodeChanged(ByRef inForm As Object) As Integer
        Dim dtTemp As DataTable
        Dim rsTemp As DataSet
        Dim strSQL As String
        Dim ErrMsg As Integer
        Dim AccCode As String
        Try
            ErrMsg = 0
            AccCode = inForm.cmbItemDesc.Text
            ' Single quotes in the typed text are doubled so the description can sit inside the
            ' quoted SQL literal.
            AccCode = AccCode.Replace("'", "''")
            strSQL = "SELECT B.AccCode " &
                    "FROM Trx_NonBusinessIncome A WITH (NOLOCK) " &
                    "INNER JOIN M_AccCode B WITH (NOLOCK) " &
                    "ON A.AccCode = B.AccCode " &
                    "WHERE A.CompanyID ='" & gCompanyID & "' " &
                    "AND B.CompanyID='" & gCompanyID & "' " &
                    "AND       A.FiscalYear ='" & gCurrentYear & "' " &
                    "AND B.Description='" & AccCode & "' " &
                    "AND B.GroupType='E'"

            rsTemp = clsConnection.gf_ExecuteDataset(strSQL)
            dtTemp = rsTemp.Tables(0)
            If dtTemp.Rows.Count > 0 Then
                ' The AccCode column is converted into the Integer result; the first matching row
                ' wins if descriptions repeat.
                ErrMsg = dtTemp.Rows(0).Item("AccCode")
            Else
                ErrMsg = 0
            End If
            dtTemp = Nothing
        Catch ex As Exception
            ErrMsg = 0
            gclsError.gf_ErrorHandler(ex, False)
        End Try

        Return (ErrMsg)
    End Function

    ''' <summary>
    ''' Private lookup of the account description for one account code and month in the current
    ''' year. It returns "" when no row is found or an exception occurs, and it is used to label
    ''' audit entries.
    ''' </summary>
    Private Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, ByRef sFiscalMonth As String) As String
        Dim sSQL As String
        Dim rsTemp As DataSet
        Try
            gf_RetrieveRecord = ""
            rsTemp = New DataSet
            ' Unlike the other joins here, this one also matches CompanyID inside the ON clause,
            ' so only the company's own account row supplies the description.
            sSQL = "SELECT Description FROM Trx_NonBusinessIncome A WITH (NOLOCK) INNER JOIN M_AccCode B WITH (NOLOCK) ON      A.AccCode = B.AccCode And A.CompanyID = B.CompanyID WHERE A.CompanyID = '" & gCompanyID & "' AND A.AccCode = '" & sFinCode & "' AND       FiscalYear = '" & gCurrentYear & "' AND CAST(FiscalMonth AS INT) = '" & sFiscalMonth & "' "
            rsTemp = clsConnection.gf_ExecuteDataset(sSQL)

            With rsTemp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then gf_RetrieveRecord = .Rows(0).Item("Description")
                    End With
                End If
            End With

            Return (gf_RetrieveRecord)
        Catch ex As Exception
            ' Exceptions are not passed to the shared handler here; the caller just receives an
            ' empty description.
            gf_RetrieveRecord = ""
        End Try
    End Function

    ''' <summary>
    ''' Checks the user group's permission for the "SingleIncomeExp" form key: the save right when
    ''' blnIsSave is True, otherwise the delete right. Any exception denies the action by returning
    ''' False.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean
        Try
            gf_ValidateUserSecurities = True

            If blnIsSave = True Then
                gf_ValidateUserSecurities = gf_ValidateAllowSaveForm("SingleIncomeExp", UserGroupId)
            Else
                gf_ValidateUserSecurities = gf_ValidateAllowDeleteForm("SingleIncomeExp", UserGroupId)
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False
        End Try
    End Function


End Class
