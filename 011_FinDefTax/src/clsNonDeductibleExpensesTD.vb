''' <summary>
''' Keeps per-period non-deductible expense balances in Trx_NonDeductableExpensesTD, one row per
''' company, account code, fiscal year and fiscal month, and drives a late-bound form passed in as
''' Object. gf_IntializeForm fills the grid and the year, period and item combos. gf_RetrieveRecord
''' loads one account and month into the entry fields and derives the brought-forward balance and
''' the movement. gf_Validate checks the entry before gf_SaveRecord first creates or updates the
''' M_AccCode item under group B-2 and then writes the period row; gf_DeleteRecord writes an audit
''' entry before removing the row. The global company ID, current year and transaction-year type are
''' shared by the queries, and the form's selected item, year and period choose which row is saved
''' or deleted.
''' </summary>
Public Class clsNonDeductibleExpensesTD
    Inherits FinDefTax.clsData

#Region "Override Procedure"
    Public Overrides Function gf_DeleteRecord() As Boolean

    End Function

    Public Overrides Function gf_IntializeForm() As Boolean

    End Function

    Public Overrides Function gf_RetrieveRecord() As Data.DataSet

    End Function

    Public Overrides Function gf_SaveRecord() As Boolean

    End Function

    Public Overrides Function gf_Validate() As Boolean

    End Function

    Public Overloads Function gf_Validate(ByRef inForm As Object) As Boolean
        Try
            ' The result is set to True before the checks, so it stays True unless one of the
            ' checks below fails.
            gf_Validate = True
            ' Previous error icons are cleared first, so only the current failure is marked on the
            ' form.
            mdiMain.ErrorProvider.Clear()

            ''IF ITEM DESCRIPTION IS EMPTY
            If inForm.cmbItemDesc.Text = "" Then
                ' The error is attached to the item combo so its icon sits next to that field, and
                ' the function returns at once, so at most one field is flagged per call.
                Call mdiMain.ErrorProvider.SetError(inForm.cmbItemDesc, gclsError.resourcesError.GetString("FinanceLeaveItemDesc"))
                gf_Validate = False
                Exit Function
            End If

            ''IF CLOSING BALANCE IS NEGATIVE
            If clsExtended.IsDBNumberNull(inForm.txtClosing.Text) < 0 Then
                Call mdiMain.ErrorProvider.SetError(inForm.txtClosing, gclsError.resourcesError.GetString("NegativeValue"))
                gf_Validate = False
                Exit Function
            End If
        Catch ex As Exception
            Call gclsError.gf_ErrorHandler(ex)
        End Try
    End Function
#End Region


#Region "Form Procedure"
    '--------------------------
    'Description:Display Data in Grid form
    '--------------------------
    Public Overloads Function gf_IntializeForm(ByRef inForm As Object) As Boolean
        Dim selectstr As String
        Dim dsAccCode As DataSet
        ' The query joins expense rows to their account descriptions for the current company and
        ' year, leaving out rows whose month casts to 99. The months are sorted as integers, so
        ' period 10 comes after 9 rather than after 1.
        selectstr = "Select M_AccCode.Description, Trx_NonDeductableExpensesTD.* From Trx_NonDeductableExpensesTD  INNER JOIN M_AccCode  ON Trx_NonDeductableExpensesTD.AccCode = M_AccCode.AccCode Where " & _
        "Trx_NonDeductableExpensesTD.CompanyID = '" & gCompanyID & "' AND M_AccCode.CompanyID='" & gCompanyID & "' AND CAST(Trx_NonDeductableExpensesTD.FiscalMonth as int)<> '99' AND Trx_NonDeductableExpensesTD.FiscalYear = '" & gCurrentYear & "'" & _
        "ORDER BY Cast(Trx_NonDeductableExpensesTD.FiscalMonth as int)"

        dsAccCode = clsConnection.gf_ExecuteDataset(selectstr)

        inForm.dgNonDeductibleExpenses.DataSource = dsAccCode.Tables(0)
        inForm.dgNonDeductibleExpenses.Refresh()

        ' The key columns are hidden because the grid row only needs to show the description, the
        ' period and the amounts.
        inForm.dgNonDeductibleExpenses.Columns("CompanyID").Visible = False
        inForm.dgNonDeductibleExpenses.Columns("AccCode").Visible = False
        inForm.dgNonDeductibleExpenses.Columns("FiscalYear").Visible = False
        inForm.dgNonDeductibleExpenses.Columns("Description").HeaderText = "Description"
        inForm.dgNonDeductibleExpenses.Columns("FiscalMonth").HeaderText = "Period"
        inForm.dgNonDeductibleExpenses.Columns("HistoricalAdjustment").HeaderText = "Historical Adjustment"
        inForm.dgNonDeductibleExpenses.Columns("ClosingBalance").HeaderText = "Closing Balance"
        ' FiscalYear is hidden but still placed first, so the visible order starts with Period and
        ' then Description.
        inForm.dgNonDeductibleExpenses.Columns("FiscalYear").DisplayIndex = 0
        inForm.dgNonDeductibleExpenses.Columns("FiscalMonth").DisplayIndex = 1
        inForm.dgNonDeductibleExpenses.Columns("Description").DisplayIndex = 2

        ' The same variable is reused for each of the lookup queries that follow.
        dsAccCode.Dispose()


        dsAccCode = clsConnection.gf_ExecuteDataset("Select FiscalYear From M_Year Where CompanyID ='" & gCompanyID & "'")

        inForm.cmbYear.DropDownStyle = ComboBoxStyle.DropDownList
        inForm.cmbYear.DataSource = dsAccCode.Tables(0)
        inForm.cmbYear.DisplayMember = dsAccCode.Tables(0).Columns(0).ToString
        inForm.cmbYear.ValueMember = dsAccCode.Tables(0).Columns(0).ToString
        ' The year list defaults to the global current year. The later queries in this class
        ' filter on gCurrentYear rather than on this combo.
        inForm.cmbYear.SelectedValue = gCurrentYear
        dsAccCode.Dispose()

        ' The periods come only from the current year and are ordered numerically. With
        ' DropDownList style the user can pick only a listed period.
        selectstr = "Select FiscalMonth From M_Period Where CompanyID ='" & gCompanyID & "' AND FiscalYear ='" & gCurrentYear & "'Order by CAST(FiscalMonth AS int)"

        dsAccCode = clsConnection.gf_ExecuteDataset(selectstr)

        inForm.cmbPeriod.DropDownStyle = ComboBoxStyle.DropDownList
        inForm.cmbPeriod.DataSource = dsAccCode.Tables(0)
        inForm.cmbPeriod.DisplayMember = dsAccCode.Tables(0).Columns(0).ToString
        inForm.cmbPeriod.ValueMember = dsAccCode.Tables(0).Columns(0).ToString

        ''CHECK TRANSACTION YEAR BASIS
        If (gTransactionYearType = "YEAR") Then
            ' In YEAR mode the period picker and its label are hidden, and the period is set by
            ' text to the maximum period, so a whole-year entry is read and saved against the last
            ' period.
            inForm.cmbPeriod.Visible = False
            inForm.lblPeriod.Visible = False
            inForm.cmbPeriod.Text = clsExtended.retrieveMaxPeriod()
        Else
            inForm.cmbPeriod.Visible = True
            inForm.lblPeriod.Visible = True
        End If

        dsAccCode.Dispose()

        ' Only accounts in group B-2 are offered, which is the group gf_SaveRecord assigns when it
        ' creates or updates an item. The list shows Description and uses AccCode as the value.
        dsAccCode = clsConnection.gf_ExecuteDataset("select AccCode, Description from M_AccCode Where CompanyID ='" & gCompanyID & "' AND GroupType = 'B-2' " & _
         " ORDER BY Description ")

        ' DropDown style lets the user type a description that is not in the list.
        ' gf_CheckAccCodeChanged returns "0" for such text, and gf_SaveRecord treats "0" as a new
        ' item to insert.
        inForm.cmbItemDesc.DropDownStyle = ComboBoxStyle.DropDown
        inForm.cmbItemDesc.DataSource = dsAccCode.Tables(0)
        inForm.cmbItemDesc.DisplayMember = dsAccCode.Tables(0).Columns(1).ToString
        inForm.cmbItemDesc.ValueMember = dsAccCode.Tables(0).Columns(0).ToString
    End Function
    '--------------------------
    'Description:Display Record in Form
    '--------------------------
    Public Overloads Function gf_RetrieveRecord(ByRef inForm As Object, ByRef AccCode As Integer, ByVal sMonth As String, Optional ByRef sRetType As String = "") As Boolean
        Try
            Dim dsAccCode As DataSet
            Dim tblAccCode As DataTable
            Dim selectstr As String
            Dim strBF As String
            Dim strMonth As String
            Dim strYear As String
            Dim strSelectBF As String
            Dim tblBF As DataTable

            ' For "NextPeriod", retrieveNextPeriod first moves the period combo past the account's
            ' last saved month, and sMonth is replaced with that selection.
            If sRetType = "NextPeriod" Then
                retrieveNextPeriod(inForm)
                sMonth = inForm.cmbPeriod.SelectedValue
            End If

            ' The query looks up the row for this account in the current year, matching on the
            ' month as an integer.
            selectstr = "select M_AccCode.AccCode, Trx_NonDeductableExpensesTD.FiscalYear,Trx_NonDeductableExpensesTD.FiscalMonth,Trx_NonDeductableExpensesTD.HistoricalAdjustment, Trx_NonDeductableExpensesTD.ClosingBalance from Trx_NonDeductableExpensesTD Inner Join M_AccCode On Trx_NonDeductableExpensesTD.AccCode = M_AccCode.AccCode Where Trx_NonDeductableExpensesTD.CompanyID ='" & gCompanyID & "' AND M_AccCode.CompanyID='" & gCompanyID & "' AND Trx_NonDeductableExpensesTD.FiscalYear ='" & gCurrentYear & "' AND Trx_NonDeductableExpensesTD.AccCode='" & AccCode & "' AND CAST(Trx_NonDeductableExpensesTD.FiscalMonth AS int) = '" & sMonth & "'"

            dsAccCode = clsConnection.gf_ExecuteDataset(selectstr)
            tblAccCode = dsAccCode.Tables(0)

            ' When a row exists, the combos and amounts are filled from it, with amounts formatted
            ' without decimals. When none exists, both amounts are zeroed so the movement is
            ' worked out from the brought-forward balance alone.
            If tblAccCode.Rows.Count > 0 Then
                inForm.cmbItemDesc.SelectedValue = tblAccCode.Rows(0).Item("AccCode")
                inForm.cmbYear.SelectedValue = tblAccCode.Rows(0).Item("FiscalYear")
                inForm.cmbPeriod.SelectedValue = tblAccCode.Rows(0).Item("FiscalMonth")
                inForm.txtHistoricalAdj.Text = FormatNumber(tblAccCode.Rows(0).Item("HistoricalAdjustment"), 0)
                inForm.txtClosing.Text = FormatNumber(tblAccCode.Rows(0).Item("ClosingBalance"), 0)
            Else
                inForm.txtClosing.Text = 0
                inForm.txtHistoricalAdj.Text = 0
            End If

            tblAccCode = Nothing

            ' This picks the period whose closing balance is brought forward. In period mode,
            ' period 5 uses period 4 of gCurrentYear. Period 1, and every case in YEAR mode, uses
            ' the maximum period of the previous financial year.
            If Not gTransactionYearType = "YEAR" Then
                If Not inForm.cmbPeriod.SelectedValue = 1 Then
                    strYear = gCurrentYear
                    strMonth = inForm.cmbPeriod.SelectedValue - 1
                    If Not gTransactionYearType = "YEAR" Then
                        ' In period mode the historical adjustment is shown as 0 for any period
                        ' after the first, even if the stored row holds a value, so only period 1
                        ' carries it into the movement.
                        inForm.txtHistoricalAdj.Text = 0
                    End If
                Else
                    strYear = clsExtended.retrievePreviousFinancialYear
                    strMonth = clsExtended.retrieveMaxPeriod(strYear)
                End If
            Else
                strYear = clsExtended.retrievePreviousFinancialYear
                strMonth = clsExtended.retrieveMaxPeriod(strYear)
            End If

            ' This reads the earlier period's closing balance for the same account and company.
            strSelectBF = "SELECT ClosingBalance from Trx_NonDeductableExpensesTD Inner Join M_AccCode On Trx_NonDeductableExpensesTD.AccCode = M_AccCode.AccCode Where Trx_NonDeductableExpensesTD.AccCode='" & AccCode & "' AND CAST(Trx_NonDeductableExpensesTD.FiscalMonth as int)='" & strMonth & "' AND Trx_NonDeductableExpensesTD.FiscalYear = '" & strYear & "' AND Trx_NonDeductableExpensesTD.CompanyID='" & gCompanyID & "' AND M_AccCode.CompanyID='" & gCompanyID & "'"

            dsAccCode.Dispose()

            dsAccCode = clsConnection.gf_ExecuteDataset(strSelectBF)

            tblBF = dsAccCode.Tables(0)

            ' When the earlier period has no row, the brought-forward balance is 0.
            If tblBF.Rows.Count > 0 Then
                strBF = tblBF.Rows(0).Item("ClosingBalance")
            Else
                strBF = 0
            End If

            tblBF = Nothing

            inForm.txtBalBF.Text = CDbl(strBF)
            ' Movement is closing balance minus historical adjustment minus brought-forward
            ' balance. For example, a closing balance of 1,500, an adjustment of 200 and a
            ' brought-forward balance of 1,000 give 300. CDbl reads the grouped text that
            ' FormatNumber wrote.
            inForm.txtMovement.Text = FormatNumber(CDbl(inForm.txtClosing.Text) - CDbl(inForm.txtHistoricalAdj.Text) - CDbl(inForm.txtBalBF.Text), 0)
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
        End Try
    End Function


    ''' <summary>
    ''' An AccCode of "0" marks a new item typed into the combo. The item row in M_AccCode is
    ''' written first, and then the period row is written under that code.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef inForm As Object, ByRef AccCode As String) As Boolean
        Dim dsCustomExp As DataSet
        Dim tblView As String = ""
        Dim CodeRtn As String = ""
        Dim ParamCompanyID As New SqlClient.SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
        Dim ParamItemName As New SqlClient.SqlParameter("@Description", SqlDbType.NVarChar, 100)
        Dim ParamGroupType As New SqlClient.SqlParameter("@GroupType", SqlDbType.NVarChar, 20)
        Dim ParamAccCodeRtn As New SqlClient.SqlParameter("@AccCodeRtn", SqlDbType.Int)
        Dim ParamFiscalCompanyID As New SqlClient.SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
        Dim ParamFiscalYear As New SqlClient.SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
        Dim ParamFiscalMonth As New SqlClient.SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
        Dim ParamHistoricalAdj As New SqlClient.SqlParameter("@HistoricalAdjustment", SqlDbType.NVarChar, 20)
        Dim ParamEndBalance As New SqlClient.SqlParameter("@ClosingBalance", SqlDbType.NVarChar, 20)
        Dim ParamAccCode As New SqlClient.SqlParameter("@AccCode", SqlDbType.Int, 20)
        Dim SQLcmd As String

        ' Whether the account code already exists for this company decides between the update and
        ' insert procedures for the item.
        dsCustomExp = clsConnection.gf_ExecuteDataset("Select * From M_AccCode Where CompanyID ='" & gCompanyID & "' AND AccCode ='" & AccCode & "'")

        If dsCustomExp.Tables(0).Rows.Count > 0 Then
            ''CALL UPDATE
            SQLcmd = "Finproc_M_AccCodeUpdate"

            ParamAccCode.Value = AccCode
            AccCode = AccCode

        Else
            ''CALL INSERT
            SQLcmd = "Finproc_M_AccCodeInsert"
            ' For an insert, the procedure returns the new account code through this output
            ' parameter, which the later steps read.
            ParamAccCodeRtn.Direction = ParameterDirection.Output
            ParamAccCode.Value = "0"

        End If

        ParamCompanyID.Value = gCompanyID
        ParamItemName.Value = inForm.cmbItemDesc.Text
        ParamGroupType.Value = "B-2"

        ' The output parameter goes into the array only when AccCode is "0". Otherwise that slot
        ' is Nothing.
        clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, SQLcmd, New SqlClient.SqlParameter() {ParamCompanyID, ParamItemName, ParamGroupType, ParamAccCode, IIf(AccCode = "0", ParamAccCodeRtn, Nothing)})

        dsCustomExp.Dispose()
        ' This looks for an existing row for the chosen year and period to decide whether the save
        ' is a replacement or a new entry.
        dsCustomExp = clsConnection.gf_ExecuteDataset("Select * From Trx_NonDeductableExpensesTD Where CompanyID ='" & gCompanyID & "' AND AccCode ='" & AccCode & "' AND CAST(FiscalMonth as int)= '" & inForm.cmbPeriod.SelectedValue & "' AND FiscalYear ='" & inForm.cmbYear.SelectedValue & "'")


        ' An existing row is removed by the delete procedure, and the insert below then writes the
        ' new values. The tblView value records "Update" or "Insert" for the audit trail.
        If dsCustomExp.Tables(0).Rows.Count > 0 Then

            Try
                ''FIRST DELETE 
                SQLcmd = "Finproc_Trx_NonDeductableExpensesTDDelete"

                If AccCode = "0" Then
                    ' A new item has no code of its own yet, so the code comes from the insert
                    ' procedure's output value.
                    ParamAccCode.Value = ParamAccCodeRtn.Value
                Else
                    ParamAccCode.Value = CInt(AccCode)
                End If

                CodeRtn = gf_RetrieveRecord(ParamAccCode.Value, inForm.cmbPeriod.SelectedValue)
                tblView = "Update"

                ''Call UPDATE WITH SAME PARAMETER TO DELETE 
                ParamCompanyID.Value = gCompanyID
                ParamFiscalYear.Value = inForm.cmbYear.SelectedValue
                ParamFiscalMonth.Value = inForm.cmbPeriod.SelectedValue
                clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, SQLcmd, New SqlClient.SqlParameter() {ParamCompanyID, ParamFiscalYear, ParamFiscalMonth, ParamAccCode})

            Catch ex As Exception
                ' Errors from the delete step go to the error handler with its second argument
                ' True, and the save then carries on.
                gclsError.gf_ErrorHandler(ex, True)
            End Try
        Else
            tblView = "Insert"
            ParamFiscalYear.Value = inForm.cmbYear.SelectedValue
            ParamFiscalMonth.Value = inForm.cmbPeriod.SelectedValue
        End If


        ' The insert procedure runs both for new rows and for rows removed just above.
        SQLcmd = "Finproc_Trx_NonDeductableExpensesTDInsert"

        If AccCode = "0" Then
            ParamAccCode.Value = ParamAccCodeRtn.Value
        Else
            ParamAccCode.Value = CInt(AccCode)
        End If

        ''Audit Trail

        If clsExtended.gf_AuditTrialInsert(inForm.Name, "", "", "", "", "", "", ParamItemName.Value, "", "", ParamFiscalYear.Value, ParamFiscalMonth.Value, "", tblView, False) = False Then
            ' When the audit entry cannot be written, the function returns False and the insert
            ' below is not run.
            gf_SaveRecord = False
            Exit Function
        End If


        ' The year and period are read again from the combos, because only one of the earlier
        ' branches set them.
        ParamCompanyID.Value = gCompanyID
        ParamFiscalYear.Value = inForm.cmbYear.SelectedValue
        ParamFiscalMonth.Value = inForm.cmbPeriod.SelectedValue
        ' Both amounts pass through clsExtended.IsDBNumberNull before being sent as parameters.
        ParamHistoricalAdj.Value = clsExtended.IsDBNumberNull(inForm.txtHistoricalAdj.Text)
        ParamEndBalance.Value = clsExtended.IsDBNumberNull(inForm.txtClosing.Text)
        ' The trailing Nothing in the parameter array is passed as it stands to
        ' gf_ExecuteStoredProcedure.
        clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, SQLcmd, New SqlClient.SqlParameter() {ParamCompanyID, ParamFiscalYear, ParamFiscalMonth, ParamAccCode, ParamHistoricalAdj, ParamEndBalance, Nothing})
        gf_SaveRecord = True
    End Function

    ''' <summary>
    ''' The row to delete is identified entirely by the form's selected item, year and period.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef inForm As Object) As Boolean
        Dim ParamAccCode As New SqlClient.SqlParameter("@AccCode", SqlDbType.Int)
        Dim ParamCompanyID As New SqlClient.SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
        Dim ParamFiscalMonth As New SqlClient.SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
        Dim ParamFiscalYear As New SqlClient.SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
        Dim SQLcmd As String
        Dim sFinCode As String = ""

        Try

            ''CALL DELETE

            SQLcmd = "Finproc_Trx_NonDeductableExpensesTDDelete"
            ParamAccCode.Value = inForm.cmbItemDesc.SelectedValue
            ParamCompanyID.Value = gCompanyID
            ParamFiscalMonth.Value = inForm.cmbPeriod.SelectedValue
            ParamFiscalYear.Value = inForm.cmbYear.SelectedValue

            ''AUDIT TRAIL
            sFinCode = gf_RetrieveRecord(ParamAccCode.Value, ParamFiscalMonth.Value)
            ' The description is looked up while the row still exists, so the audit entry can name
            ' the item. When the audit insert fails, nothing is deleted and False is returned.
            If clsExtended.gf_AuditTrialInsert(inForm.Name, "", "", "", "", "", "", sFinCode, "", "", gCurrentYear, ParamFiscalMonth.Value, "", "Delete", False) = False Then
                gf_DeleteRecord = False
                Exit Function
            End If

            ' The delete uses the same four key parameters as the delete step in gf_SaveRecord.
            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, SQLcmd, New SqlClient.SqlParameter() {ParamCompanyID, ParamFiscalYear, ParamFiscalMonth, ParamAccCode})
            gf_DeleteRecord = True
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' This moves the period combo to the month after the highest month saved for the selected
    ''' account in the current year, without going past the year's maximum period.
    ''' </summary>
    Private Sub retrieveNextPeriod(ByRef inform As Object)

        Dim tblAccCode As DataTable
        Dim dsAccCode As DataSet
        Dim EndMonth, MaxMonth, MaxPeriod As String
        Dim selectstr As Object
        Try
            MaxPeriod = clsExtended.retrieveMaxPeriod()

            ' MAX over no matching rows returns NULL, which the IsDBNull check below handles by
            ' leaving the period unchanged.
            selectstr = "SELECT MAX(CAST(FiscalMonth AS int)) As MaxMonth FROM Trx_NonDeductableExpensesTD WHERE CompanyID ='" & gCompanyID & "' AND FiscalYear ='" & gCurrentYear & "' AND AccCode ='" & inform.cmbItemDesc.SelectedValue & "'"

            dsAccCode = clsConnection.gf_ExecuteDataset(selectstr)
            EndMonth = inform.cmbPeriod.SelectedValue

            tblAccCode = dsAccCode.Tables(0)

            If tblAccCode.Rows.Count > 0 Then
                If Not IsDBNull(tblAccCode.Rows(0).Item("MaxMonth")) Then
                    MaxMonth = tblAccCode.Rows(0).Item("MaxMonth")
                    ' When the highest saved month is 7 and the maximum period is 12, the combo
                    ' moves to 8. When 12 is already saved, it stays on 12. The two values are
                    ' compared as strings.
                    If Not MaxMonth = MaxPeriod Then
                        EndMonth = CInt(MaxMonth) + 1
                        inform.cmbPeriod.SelectedValue = EndMonth
                    Else
                        inform.cmbPeriod.SelectedValue = MaxMonth
                    End If
                End If
            End If

            tblAccCode = Nothing

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Sub

    ''' <summary>
    ''' This returns the account code when a row exists for the account and month in the current
    ''' year. It returns an empty string when there is no row or when an error occurs.
    ''' </summary>
    Public Function gf_CheckAccCode(ByRef inForm As Object, ByRef AccCode As Integer, ByVal sMonth As String) As String

        Try
            Dim selectstr As String
            Dim dsAccCode As DataSet
            Dim tblAccCode As DataTable
            gf_CheckAccCode = ""

            selectstr = "SELECT M_AccCode.AccCode from Trx_NonDeductableExpensesTD Inner Join M_AccCode On Trx_NonDeductableExpensesTD.AccCode = M_AccCode.AccCode Where Trx_NonDeductableExpensesTD.CompanyID ='" & gCompanyID & "' AND M_AccCode.CompanyID='" & gCompanyID & "' AND Trx_NonDeductableExpensesTD.FiscalYear ='" & gCurrentYear & "' AND Trx_NonDeductableExpensesTD.AccCode='" & AccCode & "' AND CAST(Trx_NonDeductableExpensesTD.FiscalMonth AS int) = '" & sMonth & "'"

            dsAccCode = clsConnection.gf_ExecuteDataset(selectstr)
            tblAccCode = dsAccCode.Tables(0)

            If tblAccCode.Rows.Count > 0 Then
                gf_CheckAccCode = tblAccCode.Rows(0).Item("AccCode")
            End If

            tblAccCode = Nothing

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
            gf_CheckAccCode = ""
        End Try
    End Function

    ''' <summary>
    ''' This returns the code of a B-2 account whose description exactly matches the combo text and
    ''' that has a row in the current year. It returns "0" when there is no match, which the save
    ''' treats as a new item, and an empty string when an error occurs.
    ''' </summary>
    Public Function gf_CheckAccCodeChanged(ByRef inForm As Object) As String
        Dim strSelectstr, sDescription As String
        Dim dsBF As DataSet
        Dim tblBF As DataTable

        Try
            gf_CheckAccCodeChanged = ""

            sDescription = inForm.cmbItemDesc.Text

            ' Apostrophes are doubled so that a description containing one still forms a valid SQL
            ' string literal.
            sDescription = sDescription.Replace("'", "''")

            strSelectstr = "SELECT B.AccCode FROM Trx_NonDeductableExpensesTD A WITH (NOLOCK) " & _
            "INNER JOIN M_AccCode B WITH (NOLOCK) ON A.AccCode = B.AccCode " & _
            "WHERE A.CompanyID ='" & gCompanyID & "' AND B.CompanyID='" & gCompanyID & _
            "' AND       A.FiscalYear ='" & gCurrentYear & "' AND B.Description='" & sDescription & "' AND B.GroupType='B-2'"

            dsBF = clsConnection.gf_ExecuteDataset(strSelectstr)
            tblBF = dsBF.Tables(0)

            If tblBF.Rows.Count > 0 Then
                gf_CheckAccCodeChanged = tblBF.Rows(0).Item("AccCode")
            Else
                gf_CheckAccCodeChanged = "0"
            End If

            tblBF = Nothing

            Exit Function
        Catch ex As Exception
            gf_CheckAccCodeChanged = ""
            gclsError.gf_ErrorHandler(ex)
        End Try
    End Function

    ''' <summary>
    ''' This returns the item description for the audit trail. It returns an empty string when no
    ''' row matches or when the query fails. Its join also matches on CompanyID.
    ''' </summary>
    Private Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, ByRef sFiscalMonth As String) As String
        Dim strSelectstr As String
        Dim dsBF As DataSet
        Dim tblBF As DataTable

        Try
            gf_RetrieveRecord = ""

            dsBF = New DataSet

            strSelectstr = "SELECT Description FROM Trx_NonDeductableExpensesTD A WITH (NOLOCK) " & _
            "INNER JOIN M_AccCode B WITH (NOLOCK) ON      A.AccCode = B.AccCode And A.CompanyID = B.CompanyID WHERE " & _
            "A.CompanyID = '" & gCompanyID & "' AND A.AccCode = '" & sFinCode & "' AND " & _
            "      FiscalYear = '" & gCurrentYear & "' AND CAST(FiscalMonth AS INT) = '" & sFiscalMonth & "' "

            dsBF = clsConnection.gf_ExecuteDataset(strSelectstr)

            With dsBF
                ' The table and row counts are checked before any row is read, so an empty result
                ' leaves the empty string in place.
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
    ''' True checks the save permission and False checks the delete permission. Both use the
    ''' "SingleIncomeExp" form key and the global UserGroupId, and any exception returns False.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean
        Try
            gf_ValidateUserSecurities = True

            If blnIsSave Then

                gf_ValidateUserSecurities = gf_ValidateAllowSaveForm("SingleIncomeExp", UserGroupId)

            Else
                gf_ValidateUserSecurities = gf_ValidateAllowDeleteForm("SingleIncomeExp", UserGroupId)
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
            Return False
        End Try
    End Function

#End Region


End Class
