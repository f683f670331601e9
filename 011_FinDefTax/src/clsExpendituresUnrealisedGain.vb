Option Explicit On

Imports LanleTor.clsUserLists
Imports FinDefTax.clsError
Imports System.Data.SqlClient

''' <summary>
''' Maintains per-period expenditure records held in Trx_ExpendituresUnrealizedGain, each tied to an
''' M_AccCode entry of group type 'D', for the current company and financial year. The form is
''' passed in as a late-bound Object, and every method reads or writes its controls by name
''' (cmbItemDesc, cmbFinancialYear, cmbPeriod, the text boxes and dgExpendUnRealised).
''' gf_IntializeForm must run first so the grid and combos are bound, since the other methods read
''' their SelectedValue. gf_RetrieveRecord fills the amounts and derives the brought-forward balance
''' and movement from the previous period. gf_SaveRecord makes sure the account code exists,
''' replaces any row for the chosen period and writes an audit entry, and gf_DeleteRecord audits and
''' then removes a row. All queries are scoped by the globals gCompanyID and gCurrentYear, and
''' gTransactionYearType switches between monthly and yearly handling.
''' </summary>
Public Class clsExpendituresUnrealisedGain
    Inherits clsData

    ''' <summary>
    ''' The parameterless override has no body and so returns False; the work is done by the
    ''' overload that takes the form.
    ''' </summary>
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
    ''' Clears earlier error marks, then runs the checks in order and stops at the first failure, so
    ''' at most one control shows an error. The result starts as True and is set to False by the
    ''' failing check.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef inForm As Object) As Boolean
        Try
            gf_Validate = True

            mdiMain.ErrorProvider.Clear()
            ' An item description is required, whether it was picked from the list or typed.
            If inForm.cmbItemDesc.Text = "" Then
                mdiMain.ErrorProvider.SetError(inForm.cmbItemDesc, gclsError.resourcesError.GetString("FinanceLeaveItemDesc"))
                gf_Validate = False
                Exit Function
            End If
            ' The closing balance, after conversion by clsExtended.IsDBNumberNull, must not be
            ' below zero; the historical adjustment is not checked here.
            If clsExtended.IsDBNumberNull(inForm.txtClosingBalance.Text) < 0 Then
                mdiMain.ErrorProvider.SetError(inForm.txtClosingBalance, gclsError.resourcesError.GetString("NegativeValue"))
                gf_Validate = False
                Exit Function
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Function
    ''' <summary>
    ''' Binds the grid to the current year's rows, then fills the year, period and item combos from
    ''' the master tables. FiscalMonth is cast to int for filtering and sorting so that, for
    ''' example, "10" sorts after "9" rather than after "1"; period 99 is left out of the grid.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef inForm As Object) As Boolean
        Dim dsView As DataSet
        Dim sSQL As String
        sSQL = "SELECT B.Description, A.* FROM Trx_ExpendituresUnrealizedGain A WITH (NOLOCK) " &
            "INNER JOIN M_AccCode B WITH (NOLOCK) ON A.AccCode = B.AccCode WHERE A.CompanyID = '" & gCompanyID & "' AND B.CompanyID = '" & gCompanyID & "' AND " &
            "      CAST(A.FiscalMonth as int)<> '99' AND A.FiscalYear = '" & gCurrentYear & "' ORDER BY CAST(FiscalMonth as int)"

        dsView = clsConnection.gf_ExecuteDataset(sSQL)
        inForm.dgExpendUnRealised.DataSource = dsView.Tables(0)
        inForm.dgExpendUnRealised.Refresh()
        ' The key columns stay in the bound table for later lookups but are hidden from the user.
        inForm.dgExpendUnRealised.Columns("CompanyID").Visible = False
        inForm.dgExpendUnRealised.Columns("AccCode").Visible = False
        inForm.dgExpendUnRealised.Columns("FiscalYear").Visible = False

        inForm.dgExpendUnRealised.Columns("Description").HeaderText = "Description"
        inForm.dgExpendUnRealised.Columns("FiscalMonth").HeaderText = "Period"
        inForm.dgExpendUnRealised.Columns("HistoricalAdjustment").HeaderText = "Historical Adjustment"
        inForm.dgExpendUnRealised.Columns("ClosingBalance").HeaderText = "Closing Balance"

        ' Display order is set so the period comes before the description, whatever order the
        ' SELECT returned.
        inForm.dgExpendUnRealised.Columns("FiscalYear").DisplayIndex = 0
        inForm.dgExpendUnRealised.Columns("FiscalMonth").DisplayIndex = 1
        inForm.dgExpendUnRealised.Columns("Description").DisplayIndex = 2
        dsView.Dispose()

        ' The year list comes from M_Year and is preselected to gCurrentYear; DropDownList stops
        ' the user typing a year that is not in the list.
        dsView = clsConnection.gf_ExecuteDataset("Select FiscalYear From M_Year Where CompanyID ='" & gCompanyID & "'")
        inForm.cmbFinancialYear.DropDownStyle = ComboBoxStyle.DropDownList
        inForm.cmbFinancialYear.DataSource = dsView.Tables(0)
        inForm.cmbFinancialYear.DisplayMember = dsView.Tables(0).Columns(0).ToString
        inForm.cmbFinancialYear.ValueMember = dsView.Tables(0).Columns(0).ToString
        inForm.cmbFinancialYear.SelectedValue = gCurrentYear

        dsView.Dispose()
        ' Only periods defined for the current year are offered, in numeric order.
        dsView = clsConnection.gf_ExecuteDataset("Select FiscalMonth From M_Period Where CompanyID ='" & gCompanyID & "' AND FiscalYear ='" & gCurrentYear & "'" & "Order by CAST(FiscalMonth AS int)")
        inForm.cmbPeriod.DropDownStyle = ComboBoxStyle.DropDownList
        inForm.cmbPeriod.DataSource = dsView.Tables(0)
        inForm.cmbPeriod.DisplayMember = dsView.Tables(0).Columns(0).ToString
        inForm.cmbPeriod.ValueMember = dsView.Tables(0).Columns(0).ToString
        ' In yearly mode the period controls are hidden, and the period is fixed to the value from
        ' clsExtended.retrieveMaxPeriod(""), so saves and retrievals use that single period.
        If gTransactionYearType = "YEAR" Then
            inForm.cmbPeriod.Visible = False
            inForm.lblPeriod.Visible = False
            inForm.cmbPeriod.Text = clsExtended.retrieveMaxPeriod("")
        Else
            inForm.cmbPeriod.Visible = True
            inForm.lblPeriod.Visible = True
        End If

        dsView.Dispose()
        ' The item combo shows Description and carries AccCode as its value. DropDown style lets
        ' the user type a description that is not in the list, and gf_SaveRecord then stores that
        ' text as the account description.
        dsView = clsConnection.gf_ExecuteDataset("select AccCode, Description from M_AccCode Where CompanyID ='" & gCompanyID & "' AND GroupType = 'D'  ORDER BY Description")
        inForm.cmbItemDesc.DropDownStyle = ComboBoxStyle.DropDown
        inForm.cmbItemDesc.DataSource = dsView.Tables(0)
        inForm.cmbItemDesc.DisplayMember = dsView.Tables(0).Columns(1).ToString
        inForm.cmbItemDesc.ValueMember = dsView.Tables(0).Columns(0).ToString

    End Function
    ''' <summary>
    ''' Loads the amounts for one account and period into the form, then works out the balance
    ''' brought forward and the movement. With sRetType "NextPeriod" the period combo is first
    ''' advanced by retrieveNextPeriod, and its new value replaces sMonth.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef inForm As Object, ByRef AccCode As Integer, ByVal sMonth As String, Optional ByRef sRetType As String = "") As Boolean

        Dim dsView As DataSet
        Dim sSQL As String
        Dim dtTable As DataTable
        Dim sClosingBal As String
        Dim sMoth As String, sYear As String

        If sRetType = "NextPeriod" Then
            retrieveNextPeriod(inForm)
            sMonth = CStr(inForm.cmbPeriod.SelectedValue)
        End If
        Try
            sSQL = "select M_AccCode.AccCode, Trx_ExpendituresUnrealizedGain.FiscalYear, Trx_ExpendituresUnrealizedGain.FiscalMonth," _
                & "Trx_ExpendituresUnrealizedGain.HistoricalAdjustment,Trx_ExpendituresUnrealizedGain.ClosingBalance from Trx_ExpendituresUnrealizedGain " _
                & "Inner Join M_AccCode On Trx_ExpendituresUnrealizedGain.AccCode = M_AccCode.AccCode WHERE Trx_ExpendituresUnrealizedGain.CompanyID ='" & gCompanyID & "' AND M_AccCode.CompanyID='" & gCompanyID & "' " _
                & "AND Trx_ExpendituresUnrealizedGain.FiscalYear ='" & gCurrentYear & "' AND Trx_ExpendituresUnrealizedGain.AccCode='" & AccCode & "'" _
                & " AND CAST(Trx_ExpendituresUnrealizedGain.FiscalMonth AS int) = '" & sMonth & "'"

            dsView = clsConnection.gf_ExecuteDataset(sSQL)
            dtTable = dsView.Tables(0)
            ' The first matching row sets all three combos and the two amount boxes; FormatNumber
            ' with 0 digits rounds to whole numbers.
            If dtTable.Rows.Count > 0 Then
                inForm.cmbItemDesc.SelectedValue = dtTable.Rows(0).Item("AccCode")
                inForm.cmbFinancialYear.SelectedValue = dtTable.Rows(0).Item("FiscalYear")
                inForm.cmbPeriod.SelectedValue = dtTable.Rows(0).Item("FiscalMonth")
                inForm.txtHistoricalAdj.Text = FormatNumber(dtTable.Rows(0).Item("HistoricalAdjustment"), 0)
                inForm.txtClosingBalance.Text = FormatNumber(dtTable.Rows(0).Item("ClosingBalance"), 0)
            Else
                inForm.txtClosingBalance.Text = 0
                inForm.txtHistoricalAdj.Text = 0
                inForm.txtClosingBalance.Text = 0
            End If

            dtTable = Nothing
            ' Picks the period whose closing balance is brought forward. In monthly mode period 5
            ' looks at period 4 of the same year, while period 1 looks at the last period of the
            ' previous financial year. Yearly mode always uses the previous year's last period.
            If Not gTransactionYearType = "YEAR" Then
                If inForm.cmbPeriod.SelectedValue <> 1 Then
                    sYear = gCurrentYear
                    sMoth = inForm.cmbPeriod.SelectedValue - 1
                    ' Outside the first period the displayed historical adjustment is reset to 0,
                    ' so for those periods the movement subtracts only the brought-forward
                    ' balance.
                    If Not gTransactionYearType = "YEAR" Then inForm.txtHistoricalAdj.Text = 0
                Else
                    sYear = clsExtended.retrievePreviousFinancialYear
                    sMoth = clsExtended.retrieveMaxPeriod(sYear)
                End If
            Else
                sYear = clsExtended.retrievePreviousFinancialYear
                sMoth = clsExtended.retrieveMaxPeriod(sYear)
            End If

            sSQL = "SELECT ClosingBalance from Trx_ExpendituresUnrealizedGain Inner Join M_AccCode On Trx_ExpendituresUnrealizedGain.AccCode = M_AccCode.AccCode " _
                   & "Where Trx_ExpendituresUnrealizedGain.AccCode='" & AccCode & "' AND CAST(Trx_ExpendituresUnrealizedGain.FiscalMonth as int) = '" & sMoth & "'" _
                   & " AND Trx_ExpendituresUnrealizedGain.FiscalYear = '" & sYear & "' AND Trx_ExpendituresUnrealizedGain.CompanyID= '" & gCompanyID & "' AND M_AccCode.CompanyID='" & gCompanyID & "'"
            dsView.Dispose()
            dsView = clsConnection.gf_ExecuteDataset(sSQL)
            dtTable = dsView.Tables(0)
            ' When the previous period has no row, the brought-forward balance is 0.
            If dtTable.Rows.Count > 0 Then
                sClosingBal = dtTable.Rows(0).Item("ClosingBalance")
            Else
                sClosingBal = 0
            End If
            dtTable = Nothing

            inForm.txtBalBf.Text = CDbl(sClosingBal)

            ' The movement is the closing balance less the historical adjustment and the
            ' brought-forward balance; for example 1500 − 200 − 1000 gives 300.
            inForm.txtMovement.Text = FormatNumber((CDbl(inForm.txtClosingBalance.Text) - CDbl(inForm.txtHistoricalAdj.Text) - CDbl(inForm.txtBalBf.Text)), 0)

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
        End Try

    End Function
    ''' <summary>
    ''' Saves in three steps: insert or update the M_AccCode entry, delete any existing row for the
    ''' chosen account, year and period, then insert the row again with the form's values. An audit
    ''' entry labelled "Insert" or "Update" is written before the final insert. AccCode "0" marks an
    ''' account that does not exist yet; its new code is taken from the output parameter.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef inForm As Object, ByRef AccCode As String) As Boolean

        Dim dsView As DataSet
        Dim prmCompanyID, prmDescription, prmAccCodeRtn, prmGroupType As SqlParameter
        Dim prmCID, prmFiscalYear, prmFiscalMonth, prmHistoricalAdj, prmClosingBal, prmAccCode As SqlParameter
        Dim sStoredProcedure As String
        Dim sUserFullName As String = ""
        Dim sOldData As String = ""


        ' prmCID is a second @CompanyID parameter object, used only in the final insert call;
        ' prmCompanyID goes to the account-code and delete calls.
        prmCompanyID = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
        prmDescription = New SqlParameter("@Description", SqlDbType.NVarChar, 100)
        prmGroupType = New SqlParameter("@GroupType", SqlDbType.NVarChar, 20)
        prmAccCodeRtn = New SqlParameter("@AccCodeRtn", SqlDbType.Int)
        prmCID = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
        prmFiscalYear = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
        prmFiscalMonth = New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
        prmHistoricalAdj = New SqlParameter("@HistoricalAdjustment", SqlDbType.NVarChar, 20)
        prmClosingBal = New SqlParameter("@ClosingBalance", SqlDbType.NVarChar, 20)
        prmAccCode = New SqlParameter("@AccCode", SqlDbType.Int, 20)

        dsView = clsConnection.gf_ExecuteDataset("Select * From M_AccCode Where CompanyID ='" & gCompanyID & "' AND AccCode ='" & AccCode & "'")
        ' An existing account code is updated in place; otherwise the insert procedure is used and
        ' @AccCode is sent as "0".
        If dsView.Tables(0).Rows.Count > 0 Then
            sStoredProcedure = "Finproc_M_AccCodeUpdate"

            prmAccCode.Value = AccCode
            AccCode = AccCode
        Else
            sStoredProcedure = "Finproc_M_AccCodeInsert"

            ' Output direction lets Finproc_M_AccCodeInsert return the code it created, which is
            ' read later when AccCode is "0".
            prmAccCodeRtn.Direction = ParameterDirection.Output

            prmAccCode.Value = "0"

        End If

        prmCompanyID.Value = gCompanyID
        prmDescription.Value = inForm.cmbItemDesc.Text
        prmGroupType.Value = "D"

        ' Writes the description from the item combo with group type 'D'. The output parameter is
        ' added to the call only when AccCode is "0".
        clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sStoredProcedure, New SqlParameter() _
          {prmCompanyID, prmDescription, prmGroupType, prmAccCode, IIf(AccCode = "0", prmAccCodeRtn, Nothing)})


        dsView.Dispose()
        ' Looks for an existing row using the year and period selected in the combos, not
        ' gCurrentYear, so the save replaces exactly that period.
        dsView = clsConnection.gf_ExecuteDataset("Select * From Trx_ExpendituresUnrealizedGain Where CompanyID ='" & gCompanyID & "' AND AccCode ='" & AccCode & "' AND " _
                                                     & "CAST(FiscalMonth as int)='" & inForm.cmbPeriod.SelectedValue & "' AND FiscalYear='" & inForm.cmbFinancialYear.SelectedValue & "' ")
        If dsView.Tables(0).Rows.Count > 0 Then
            Try

                sStoredProcedure = "Finproc_Trx_ExpendituresUnrealizedGainDelete"
                ' For a newly inserted account the generated code from the output parameter is the
                ' key; otherwise the passed code is converted to an integer.
                If AccCode = "0" Then
                    prmAccCode.Value = prmAccCodeRtn.Value
                Else
                    prmAccCode.Value = CInt(AccCode)
                End If
                sOldData = gf_RetrieveRecord(prmAccCode.Value, inForm.cmbPeriod.SelectedValue)
                ' This variable holds the action label for the audit entry: "Update" when a row
                ' was replaced, "Insert" otherwise.
                sUserFullName = "Update"

                prmCompanyID.Value = gCompanyID
                prmFiscalYear.Value = inForm.cmbFinancialYear.SelectedValue
                prmFiscalMonth.Value = inForm.cmbPeriod.SelectedValue

                clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sStoredProcedure, New SqlParameter() _
                  {prmCompanyID, prmFiscalYear, prmFiscalMonth, prmAccCode})

            Catch ex As Exception
                gclsError.gf_ErrorHandler(ex, True)
            End Try

        Else
            sUserFullName = "Insert"
            prmFiscalYear.Value = inForm.cmbFinancialYear.SelectedValue
            prmFiscalMonth.Value = inForm.cmbPeriod.SelectedValue
        End If


        ' If the audit insert reports failure, the method returns False and the final insert is
        ' skipped.
        If clsExtended.gf_AuditTrialInsert(inForm.Name, "", "", "", "", "", "", prmDescription.Value, "", "", prmFiscalYear.Value, prmFiscalMonth.Value, "", sUserFullName, False) = False Then
            gf_SaveRecord = False
            Exit Function
        End If
        ' The row is always inserted at this point, whether it is new or replaces the one deleted
        ' above, so a save never leaves two rows for the same period.
        sStoredProcedure = "Finproc_Trx_ExpendituresUnrealizedGainInsert"
        If AccCode = "0" Then
            prmAccCode.Value = prmAccCodeRtn.Value
        Else
            prmAccCode.Value = CInt(AccCode)
        End If
        prmCID.Value = gCompanyID
        prmFiscalYear.Value = inForm.cmbFinancialYear.SelectedValue
        prmFiscalMonth.Value = inForm.cmbPeriod.SelectedValue
        ' Both amounts pass through clsExtended.IsDBNumberNull before being sent as the NVarChar
        ' parameters.
        prmHistoricalAdj.Value = clsExtended.IsDBNumberNull(inForm.txtHistoricalAdj.Text)
        prmClosingBal.Value = clsExtended.IsDBNumberNull(inForm.txtClosingBalance.Text)

        clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sStoredProcedure,
            New SqlParameter() {prmCID, prmFiscalYear, prmFiscalMonth, prmAccCode, prmHistoricalAdj, prmClosingBal, Nothing})
        gf_SaveRecord = True

    End Function
    ''' <summary>
    ''' Deletes the row for the account, year and period selected on the form. The audit entry is
    ''' written first and, if it fails, nothing is deleted and False is returned. Exceptions go to
    ''' the error handler and leave the result False.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef inForm As Object) As Boolean

        Dim prmAccCode, prmCID, prmFiscalYear, prmFiscalMonth As SqlParameter
        Dim sSQL As String
        Dim sOldData As String
        Dim sStoredProcedure As String
        Try
            sOldData = ""

            prmAccCode = New SqlParameter("@AccCode", SqlDbType.Int)
            prmCID = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            prmFiscalYear = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            prmFiscalMonth = New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)

            sStoredProcedure = "Finproc_Trx_ExpendituresUnrealizedGainDelete"

            prmAccCode.Value = inForm.cmbItemDesc.SelectedValue
            prmCID.Value = gCompanyID
            prmFiscalYear.Value = inForm.cmbFinancialYear.SelectedValue
            prmFiscalMonth.Value = inForm.cmbPeriod.SelectedValue
            ' The description is read before deletion because the lookup joins on the transaction
            ' row, which will no longer exist afterwards.
            sOldData = gf_RetrieveRecord(prmAccCode.Value, prmFiscalMonth.Value)
            If clsExtended.gf_AuditTrialInsert(inForm.Name, "", "", "", "", "", "", sOldData, "", "", gCurrentYear, prmFiscalMonth.Value, "", "Delete", False) = False Then
                gf_DeleteRecord = False
                Exit Function
            End If

            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sStoredProcedure, New SqlParameter() _
            {prmCID, prmFiscalYear, prmFiscalMonth, prmAccCode})
            gf_DeleteRecord = True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Function

    ''' <summary>
    ''' Moves the period combo to the period after the highest month already stored for the selected
    ''' account in the current year. For example, with the last recorded month 3 and a maximum
    ''' period of 12, period 4 is selected. If month 12 is already stored, the selection stays at
    ''' 12. If nothing is stored, the combo keeps its current selection.
    ''' </summary>
    Private Sub retrieveNextPeriod(ByRef inform As Object)
        Dim dsView As DataSet
        Dim sSQL As Object
        Dim sCurrentPeriod, sNextPeriod As String
        Dim sFiscalMonth As String
        Try
            sCurrentPeriod = clsExtended.retrieveMaxPeriod("")
            sSQL = "SELECT MAX(CAST(FiscalMonth AS int)) As MaxMonth FROM Trx_ExpendituresUnrealizedGain WHERE CompanyID ='" & gCompanyID & "' " _
                 & "AND FiscalYear ='" & gCurrentYear & "' AND AccCode ='" & inform.cmbItemDesc.SelectedValue & "'"
            dsView = clsConnection.gf_ExecuteDataset(sSQL)
            sNextPeriod = inform.cmbPeriod.SelectedValue
            With dsView.Tables(0)
                If .Rows.Count > 0 Then
                    If Not IsDBNull(.Rows(0).Item("MaxMonth")) Then
                        sFiscalMonth = .Rows(0).Item("MaxMonth")
                        ' The comparison is between strings, so it matches only when the stored
                        ' month text equals the text from retrieveMaxPeriod.
                        If sFiscalMonth <> sCurrentPeriod Then
                            sNextPeriod = CInt(sFiscalMonth) + 1
                            inform.cmbPeriod.SelectedValue = sNextPeriod
                        Else
                            inform.cmbPeriod.SelectedValue = sFiscalMonth
                        End If
                    End If
                End If
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the account code as text when a row exists for that account and month in the current
    ''' year, and an empty string when none exists or the query fails; inForm is not used.
    ''' </summary>
    Public Function gf_CheckAccCode(ByRef inForm As Object, ByRef AccCode As Integer, ByVal sMonth As String) As String
        Dim sCode As String = ""
        Dim dsView As DataSet

        Dim sSQL As String
        Try
            sSQL = "SELECT B.AccCode FROM Trx_ExpendituresUnrealizedGain A WITH (NOLOCK) INNER JOIN M_AccCode B WITH (NOLOCK) ON A.AccCode = B.AccCode WHERE A.CompanyID ='" & gCompanyID & "' " _
                  & "AND B.CompanyID='" & gCompanyID & "' AND       A.FiscalYear ='" & gCurrentYear & "' AND A.AccCode='" & AccCode & "' AND       CAST(A.FiscalMonth as int)= '" & sMonth & "'"
            dsView = clsConnection.gf_ExecuteDataset(sSQL)
            With dsView.Tables(0)
                If .Rows.Count > 0 Then
                    sCode = .Rows(0).Item("AccCode")
                End If
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
        End Try
        Return sCode
    End Function
    ''' <summary>
    ''' Finds an account from the typed description instead of the selected value. It returns "0"
    ''' when no transaction row exists for the current year, which is the same value gf_SaveRecord
    ''' treats as a new account. An account that exists in M_AccCode but has no rows this year also
    ''' returns "0".
    ''' </summary>
    Public Function gf_CheckAccCodeChanged(ByRef inForm As Object) As String
        Dim sCode As String = "0"
        Dim dsView As DataSet
        Dim sSQL As String
        Dim sDesc As String

        Try

            sDesc = inForm.cmbItemDesc.Text
            ' Single quotes are doubled so the description can sit inside the SQL string literal.
            sDesc = sDesc.Replace("'", "''")
            sSQL = "SELECT B.AccCode FROM Trx_ExpendituresUnrealizedGain A WITH (NOLOCK) INNER JOIN M_AccCode B WITH (NOLOCK) ON A.AccCode = B.AccCode WHERE A.CompanyID ='" & gCompanyID & "' " _
                  & "AND B.CompanyID='" & gCompanyID & "' AND       A.FiscalYear ='" & gCurrentYear & "' AND       B.Description='" & sDesc & "' AND B.GroupType='D'"
            dsView = clsConnection.gf_ExecuteDataset(sSQL)
            With dsView.Tables(0)
                If .Rows.Count > 0 Then
                    sCode = .Rows(0).Item("AccCode")
                End If
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
        End Try
        Return sCode
    End Function
    ''' <summary>
    ''' Returns the account description for the given code and month in the current year. It is used
    ''' to capture audit details before a delete. Any exception is caught and gives an empty string,
    ''' as does a missing row.
    ''' </summary>
    Private Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, ByRef sFiscalMonth As String) As String
        Try
            Dim dtView As DataTable
            Dim sSQL As String
            Dim dsEnquiry As New DataSet

            gf_RetrieveRecord = ""
            sSQL = "SELECT Description FROM Trx_ExpendituresUnrealizedGain A WITH (NOLOCK) INNER JOIN M_AccCode B WITH (NOLOCK) ON " _
                & "     A.AccCode = B.AccCode And A.CompanyID = B.CompanyID WHERE A.CompanyID = '" & gCompanyID & "' AND A.AccCode = '" & sFinCode & "' AND " _
                & "      FiscalYear = '" & gCurrentYear & "' AND CAST(FiscalMonth AS INT) = '" & sFiscalMonth & "' "
            dsEnquiry = clsConnection.gf_ExecuteDataset(sSQL)

            With dsEnquiry
                ' Guards against an empty dataset before reading the first table.
                If .Tables.Count > 0 Then
                    dtView = .Tables(0)
                    If dtView.Rows.Count > 0 Then
                        gf_RetrieveRecord = dtView.Rows(0).Item("Description")
                    End If
                    dtView = Nothing
                End If
            End With
            dsEnquiry = Nothing
        Catch
            gf_RetrieveRecord = ""
        End Try
    End Function

    ''' <summary>
    ''' Checks the current user group's save or delete rights for the "SingleIncomeExp" form key,
    ''' depending on blnIsSave. Any exception denies access by returning False.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean
        Try
            gf_ValidateUserSecurities = True

            If blnIsSave Then
                gf_ValidateUserSecurities = clsData.gf_ValidateAllowSaveForm("SingleIncomeExp", clsData.UserGroupId)
            Else
                gf_ValidateUserSecurities = clsData.gf_ValidateAllowDeleteForm("SingleIncomeExp", clsData.UserGroupId)
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False
        End Try
    End Function
End Class
