Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports DrateTix
Imports LanleTor.clsSecurity

''' <summary>
''' Binds reinvestment allowance rows for the current company and year to a form that is passed in
''' late-bound as Object, so every control name used below must exist on that form. The
''' parameterless overrides have empty bodies and return the Boolean default False or Nothing. The
''' overloads that take the form do the actual work.
''' </summary>
Public Class clsReinvestmentAllowance
    Inherits clsData

    ''' <summary>
    ''' Filled by gf_SaveRecord from the row already stored for the selected period, or set to empty
    ''' strings when there is none; the insert-or-update choice reads them right after.
    ''' </summary>
    Public CampID As String
    Public Fyear As String
    Public Fmonth As String

    Public Overrides Function gf_IntializeForm() As Boolean
    End Function

    Public Overrides Function gf_RetrieveRecord() As DataSet
    End Function

    Public Overrides Function gf_SaveRecord() As Boolean
    End Function

    Public Overrides Function gf_Validate() As Boolean
    End Function

    Public Overrides Function gf_DeleteRecord() As Boolean
    End Function

    '----------------------------------------------------------------------------
    ' Procedure     : gf_Validate
    ' Description   : provide validation function for the input of incorrect data into fields
    ' Input         : Form Object
    ' Return        : Boolean  True ( success)
    '                          False (Failure)
    '----------------------------------------------------------------------------
    Public Overloads Function gf_Validate(ByRef inForm As Object) As Boolean
        ' Checks current-year RA, amount forfeited and RA utilised in that order and stops at the
        ' first negative one. Only that control gets an error icon, so a later bad field shows up
        ' only after the earlier one is corrected.
        Try
            With inForm
                gf_Validate = True
                ' Clearing first removes icons left by an earlier run, so a field that was
                ' corrected since then no longer shows an error.
                mdiMain.ErrorProvider.Clear()

                'Current Year cannot be a negative
                If IsDBNumberNull(.txtCurrentYear.Text) < 0 Then
                    mdiMain.ErrorProvider.SetError(.txtCurrentYear, resourcesError.GetString("NegativeValue"))
                    gf_Validate = False
                    Exit Function
                End If

                'Amount Forfeithed cannot be a negative
                If IsDBNumberNull(.txtForfeithed.Text) < 0 Then
                    mdiMain.ErrorProvider.SetError(.txtForfeithed, resourcesError.GetString("NegativeValue"))
                    gf_Validate = False
                    Exit Function
                End If

                'Reinvestment Allowance Utilised cannot be a negative
                If IsDBNumberNull(.txtUtilised.Text) < 0 Then
                    mdiMain.ErrorProvider.SetError(.txtUtilised, resourcesError.GetString("NegativeValue"))
                    gf_Validate = False
                    Exit Function
                End If

            End With

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Function

    Public Overloads Function gf_IntializeForm(ByRef inForm As Object) As Boolean
        Dim dstReinvestmentAllowance As DataSet
        ' Loads every period row for the company and current year except period 99. FiscalMonth is
        ' cast to int for the ordering, so period 10 sorts after 9 and not after 1.
        dstReinvestmentAllowance = gf_ExecuteDataset("Select * From Trx_ReinvestmentAllowance Where CompanyID = '" & _
                                            gCompanyID & "' AND CAST(FiscalMonth as int)<> '99' AND FiscalYear='" & gCurrentYear & "' ORDER BY CAST(FiscalMonth as int)")

        With inForm

            .dgReinvestmentAllowance.DataSource = dstReinvestmentAllowance.Tables(0)
            .dgReinvestmentAllowance.Refresh()
            ' Columns are looked up by name, so these names must match the columns of the query
            ' above or indexing throws.
            .dgReinvestmentAllowance.Columns("CompanyID").Visible = False
            .dgReinvestmentAllowance.Columns("Description").Visible = False
            .dgReinvestmentAllowance.Columns("HistoricalAdjustment").Visible = False
            .dgReinvestmentAllowance.Columns("OtherAdjustment").Visible = False
            .dgReinvestmentAllowance.Columns("FiscalYear").HeaderText = "Year"
            .dgReinvestmentAllowance.Columns("FiscalMonth").HeaderText = "Period"
            .dgReinvestmentAllowance.Columns("CurrentYear").HeaderText = "Current RA"
            .dgReinvestmentAllowance.Columns("AmountForfeithed").HeaderText = "Amount Forfeithed"
            .dgReinvestmentAllowance.Columns("Utilised").HeaderText = "RA Utilised"

            ' The grid was already given Tables(0) above, and the variable is reused for the next
            ' query.
            dstReinvestmentAllowance.Dispose()

            'Fiscal Year
            dstReinvestmentAllowance = gf_ExecuteDataset("Select FiscalYear From M_Year Where CompanyID ='" & gCompanyID & "'")
            ' DropDownList keeps the user to the listed years, and setting SelectedValue
            ' preselects the current year when that year is in M_Year.
            .cmbYear.DropDownStyle = ComboBoxStyle.DropDownList
            .cmbYear.DataSource = dstReinvestmentAllowance.Tables(0)
            .cmbYear.DisplayMember = dstReinvestmentAllowance.Tables(0).Columns(0).ToString
            .cmbYear.ValueMember = dstReinvestmentAllowance.Tables(0).Columns(0).ToString
            .cmbYear.SelectedValue = gCurrentYear
            dstReinvestmentAllowance.Dispose()


            'Fiscal Month
            dstReinvestmentAllowance = gf_ExecuteDataset("Select FiscalMonth From M_Period Where CompanyID ='" & gCompanyID & "' AND FiscalYear ='" & gCurrentYear & "'Order by CAST(FiscalMonth AS int)")
            .cmbPeriod.DropDownStyle = ComboBoxStyle.DropDownList
            .cmbPeriod.DataSource = dstReinvestmentAllowance.Tables(0)
            .cmbPeriod.DisplayMember = dstReinvestmentAllowance.Tables(0).Columns(0).ToString
            .cmbPeriod.ValueMember = dstReinvestmentAllowance.Tables(0).Columns(0).ToString

            ' For the "YEAR" transaction type the period picker is hidden. It is set to the value
            ' from retrieveMaxPeriod, so the whole year is handled as its last period.
            If gTransactionYearType = "YEAR" Then
                .cmbPeriod.Visible = False
                .lblPeriod.Visible = False
                .cmbPeriod.Text = retrieveMaxPeriod("")
            Else
                .cmbPeriod.Visible = True
                .lblPeriod.Visible = True
            End If
            ' RetrieveBF fills txtBalBF and statutory income first, because CalculateGrandTotal
            ' inside RetrieveSum reads txtBalBF. Both calls use whatever period the combo now
            ' holds.
            RetrieveBF(inForm, .cmbPeriod.SelectedValue)
            RetrieveSum(inForm, .cmbPeriod.SelectedValue)
        End With

    End Function

    ''' <summary>
    ''' sFiscalMonth is ByRef. With sRetType "NextPeriod" it is replaced by the period that
    ''' retrieveNextPeriod selects, so the caller sees the new period. Errors go to the shared
    ''' handler instead of being thrown.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef inForm As Object, ByRef sFiscalMonth As String, Optional ByRef sRetType As String = "") As Boolean
        Dim dstReinvestmentAllowance As DataSet
        Dim sSQL As String
        Try
            Dim dtblReinvestmentAllowance As DataTable

            With inForm
                If sRetType = "NextPeriod" Then
                    retrieveNextPeriod(inForm)
                    sFiscalMonth = .cmbPeriod.SelectedValue
                End If

                ' Zeroing first means a period with no saved row shows zeros for its amounts and
                ' totals instead of values left from the previous period.
                InitializeBFValue(inForm)
                RetrieveBF(inForm, sFiscalMonth)
                ' FiscalYear comes from gCurrentYear and not from cmbYear. The period is matched
                ' through the int cast, so "3" and "03" find the same row.
                sSQL = "SELECT FiscalYear,FiscalMonth,HistoricalAdjustment, CurrentYear,AmountForfeithed,OtherAdjustment,Utilised,Description " & _
                                        "FROM Trx_ReinvestmentAllowance WITH (NOLOCK) WHERE CompanyID ='" & gCompanyID & "' AND FiscalYear ='" & gCurrentYear & _
                                        "' AND       CAST(FiscalMonth as int)='" & sFiscalMonth & "' "

                dstReinvestmentAllowance = gf_ExecuteDataset(sSQL)
                dtblReinvestmentAllowance = dstReinvestmentAllowance.Tables(0)
                ' When no row exists, only the remarks are cleared. The amount fields keep the
                ' zeros set by InitializeBFValue, and statutory income and balance B/F keep what
                ' RetrieveBF wrote.
                If dtblReinvestmentAllowance.Rows.Count > 0 Then
                    .cmbYear.SelectedValue = dtblReinvestmentAllowance.Rows(0)("FiscalYear")
                    .cmbPeriod.SelectedValue = dtblReinvestmentAllowance.Rows(0)("FiscalMonth")
                    .txtHistoricalAdj.Text = dtblReinvestmentAllowance.Rows(0)("HistoricalAdjustment")
                    .txtCurrentYear.Text = dtblReinvestmentAllowance.Rows(0)("CurrentYear")
                    .txtForfeithed.Text = dtblReinvestmentAllowance.Rows(0)("AmountForfeithed")
                    .txtOthers.Text = dtblReinvestmentAllowance.Rows(0)("OtherAdjustment")
                    .txtUtilised.Text = dtblReinvestmentAllowance.Rows(0)("Utilised")
                    .txtRemarks.Text = dtblReinvestmentAllowance.Rows(0)("Description")
                Else
                    .txtRemarks.Text = ""
                End If
                dtblReinvestmentAllowance = Nothing

                ' RetrieveSum runs after the period's own amounts are loaded, so the grand totals
                ' it computes include them. The next call recomputes the totals from the same
                ' textboxes.
                RetrieveSum(inForm, sFiscalMonth)

                CalculateGrandTotal(inForm)

            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Function


    ''' <summary>
    ''' Looks up the stored row for company, current year and selected period to choose between the
    ''' update and insert procedures. It writes the audit trail before the procedure runs and
    ''' returns False without saving if the audit insert fails. Otherwise it returns True once the
    ''' procedure call returns.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef inForm As Object, ByRef MonthID As String) As Boolean
        Dim CurrentYear As New SqlParameter("@CurrentYear", SqlDbType.NVarChar, 20)
        Dim Forfeithed As New SqlParameter("@AmountForfeithed", SqlDbType.NVarChar, 20)
        Dim OtherAdjustment As New SqlParameter("@OtherAdjustment", SqlDbType.NVarChar, 20)
        Dim Utilised As New SqlParameter("@Utilised", SqlDbType.NVarChar, 20)
        Dim Description As New SqlParameter("@Description", SqlDbType.NVarChar, 100)

        Dim cmdCommand As String = ""
        Dim strmessage As String
        Dim sSQL As String = "select CompanyID, FiscalYear, FiscalMonth from Trx_ReinvestmentAllowance" & _
                            " Where CompanyID ='" & gCompanyID & "' AND FiscalYear ='" & gCurrentYear & "' AND CAST(FiscalMonth as int)='" & inForm.cmbPeriod.SelectedValue & "'"

        Dim dstReinvestmentAllowance As DataSet = gf_ExecuteDataset(sSQL)
        Dim dtblReinvestmentAllowance As DataTable
        dtblReinvestmentAllowance = dstReinvestmentAllowance.Tables(0)
        If dtblReinvestmentAllowance.Rows.Count > 0 Then
            CampID = dtblReinvestmentAllowance.Rows(0)("CompanyID")
            Fyear = dtblReinvestmentAllowance.Rows(0)("FiscalYear")
            Fmonth = dtblReinvestmentAllowance.Rows(0)("FiscalMonth")
        Else
            CampID = ""
            Fyear = ""
            Fmonth = ""
        End If
        dtblReinvestmentAllowance = Nothing

        ' All three keys must match for an update. For example, when a row for period 3 exists and
        ' period 3 is selected, the update procedure runs. When no row exists, the fields are
        ' empty strings and the insert procedure runs.
        If CampID = gCompanyID And Fyear = gCurrentYear And Fmonth = inForm.cmbPeriod.SelectedValue Then
            strmessage = "Finproc_Trx_ReinvestmentAllowanceUpdate"
            cmdCommand = "Update"
        Else
            strmessage = "Finproc_Trx_ReinvestmentAllowanceInsert"
            cmdCommand = "Insert"
        End If

        Dim CompanyID As New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
        Dim FiscalYear As New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
        ' FiscalMonth is typed Int while the year is NVarChar, so the combo's period value is sent
        ' as a number.
        Dim FiscalMonth As New SqlParameter("@FiscalMonth", SqlDbType.Int)
        Dim HistoricalAdj As New SqlParameter("@HistoricalAdjustment", SqlDbType.NVarChar, 20)

        CompanyID.Value = gCompanyID
        FiscalYear.Value = gCurrentYear
        FiscalMonth.Value = inForm.cmbPeriod.SelectedValue

        ' Each amount goes through IsDBNumberNull before it is sent, and the remarks go through
        ' IsDBStrNull.
        HistoricalAdj.Value = IsDBNumberNull(inForm.txtHistoricalAdj.Text)
        CurrentYear.Value = IsDBNumberNull(inForm.txtCurrentYear.Text)
        Forfeithed.Value = IsDBNumberNull(inForm.txtForfeithed.Text)
        OtherAdjustment.Value = IsDBNumberNull(inForm.txtOthers.Text)
        Utilised.Value = IsDBNumberNull(inForm.txtUtilised.Text)
        Description.Value = IsDBStrNull(inForm.txtRemarks.Text)

        'Audit Trail
        If Not gf_AuditTrialInsert(inForm.Name, "", "", "", "", "", "", "", "", "", FiscalYear.Value, FiscalMonth.Value, "", cmdCommand, False) Then
            Return False
        End If

        Call gf_ExecuteStoredProcedure(CommandType.StoredProcedure, strmessage, _
                        CompanyID, _
                        FiscalYear, _
                        FiscalMonth, _
                        HistoricalAdj, _
                        CurrentYear, _
                        Forfeithed, _
                        OtherAdjustment, _
                        Utilised, _
                        Description, _
                        Nothing)

        Return True
    End Function

    ''' <summary>
    ''' The year is taken from cmbYear here, while save and retrieve use gCurrentYear. The audit row
    ''' is written first, and if that fails nothing is deleted and False is returned.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef inForm As Object) As Boolean
        Dim strmessage As String = "Finproc_Trx_ReinvestmentAllowanceDelete"

        Dim CompanyID As New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
        Dim FiscalYear As New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
        Dim FiscalMonth As New SqlParameter("@FiscalMonth", SqlDbType.Int)

        CompanyID.Value = gCompanyID
        FiscalYear.Value = inForm.cmbYear.SelectedValue
        FiscalMonth.Value = inForm.cmbPeriod.SelectedValue

        If Not gf_AuditTrialInsert(inForm.Name, "", "", "", "", "", "", "", "", "", FiscalYear.Value, FiscalMonth.Value, "", "Delete", False) Then
            Return False
        End If

        Call gf_ExecuteStoredProcedure(CommandType.StoredProcedure, strmessage, _
                                                    CompanyID, _
                                                    FiscalYear, _
                                                    FiscalMonth)
        Return True
    End Function


    ''' <summary>
    ''' Sends company, the year from cmbYear and the given period to the computation procedure. It
    ''' copies its two output parameters, statutory income and balance brought forward, into their
    ''' textboxes. Errors go to the handler with True as the second argument.
    ''' </summary>
    Private Function RetrieveBF(ByRef inform As Object, ByRef sFiscalMonth As String) As Boolean
        Dim nBalBF As SqlParameter
        Dim sCompanyID As SqlParameter
        Dim sYear As SqlParameter
        Dim sPeriod As SqlParameter
        Dim nStatutoryIncome As SqlParameter
        Dim strmessage As String

        Try

            '1. Get Field Value

            sCompanyID = New SqlParameter("@sCompanyID", SqlDbType.NVarChar, 20)
            sYear = New SqlParameter("@sYear", SqlDbType.NVarChar, 20)
            sPeriod = New SqlParameter("@sPeriod", SqlDbType.NVarChar, 20)

            nStatutoryIncome = New SqlParameter("@nStatutoryIncome", SqlDbType.Float)
            nBalBF = New SqlParameter("@nBalanceBF ", SqlDbType.Float)

            strmessage = "Finproc_Trx_ReinvestmentAllowance_Computation"

            sCompanyID.Value = gCompanyID
            sYear.Value = inform.cmbYear.SelectedValue
            sPeriod.Value = sFiscalMonth

            ' Both values are declared Output so the procedure can fill them. Their Value is read
            ' only after the call returns.
            nStatutoryIncome.Direction = ParameterDirection.Output
            nBalBF.Direction = ParameterDirection.Output


            Call gf_ExecuteStoredProcedure(CommandType.StoredProcedure, strmessage, _
                            sCompanyID, _
                            sYear, _
                            sPeriod, _
                            nStatutoryIncome, _
                            nBalBF)


            inform.txtStatutoryIncome.Text = nStatutoryIncome.Value

            inform.txtBalBF.Text = nBalBF.Value


        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Function

    ''' <summary>
    ''' Totals each amount column over the current year's periods strictly before sFiscalMonth. For
    ''' example, if period 4 is selected and periods 1 to 3 hold CurrentYear 100, 200 and 50, the
    ''' B/F field shows 350. An aggregate without GROUP BY returns exactly one row, and ISNULL turns
    ''' the empty sum for period 1 into 0.
    ''' </summary>
    Private Function RetrieveSum(ByRef inForm As Object, ByRef sFiscalMonth As String) As Boolean
        Dim dstReinvestmentAllowance As DataSet
        Dim dtblReinvestmentAllowance As DataTable
        Dim sSQL As String
        Try
            sSQL = "Select ISNULL(SUM(HistoricalAdjustment),0) AS HistoricalAdjustment, ISNULL(SUM(CurrentYear),0) AS CurrentYear " & _
                        ",ISNULL(SUM(AmountForfeithed),0) AS AmountForfeithed, " & _
                        " ISNULL(SUM(OtherAdjustment),0) AS OtherAdjustment,ISNULL(SUM(Utilised),0) AS Utilised " & _
                         "From Trx_ReinvestmentAllowance" & _
                         " Where CompanyID ='" & gCompanyID & _
                         "' AND FiscalYear = '" & gCurrentYear & "' AND CAST(FiscalMonth as int) < '" & sFiscalMonth & "'"

            dstReinvestmentAllowance = gf_ExecuteDataset(sSQL)
            dtblReinvestmentAllowance = dstReinvestmentAllowance.Tables(0)


            ' HistoricalAdjustment is summed in the query but has no B/F textbox, so only four of
            ' the five sums are shown.
            If dtblReinvestmentAllowance.Rows.Count > 0 Then
                With inForm
                    .txtBFCurrentYear.Text = dtblReinvestmentAllowance.Rows(0)("CurrentYear")
                    .txtBFForfeithed.Text = dtblReinvestmentAllowance.Rows(0)("AmountForfeithed")
                    .txtBFOthers.Text = dtblReinvestmentAllowance.Rows(0)("OtherAdjustment")
                    .txtBFUtilised.Text = dtblReinvestmentAllowance.Rows(0)("Utilised")
                End With
            End If
            dtblReinvestmentAllowance = Nothing


            ' Grand totals are recomputed right after the B/F fields change, so callers of
            ' RetrieveSum do not have to compute them.
            CalculateGrandTotal(inForm)

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Function

    ''' <summary>
    ''' Resets the B/F, total and current-period fields to "0" so that CDbl in CalculateGrandTotal
    ''' gets numeric text. Balance B/F, statutory income and remarks are left unchanged.
    ''' </summary>
    Private Function InitializeBFValue(ByRef inform As Object) As Boolean
        inform.txtBFCurrentYear.Text = "0"
        inform.txtBFForfeithed.Text = "0"
        inform.txtBFOthers.Text = "0"
        inform.txtBFUtilised.Text = "0"

        inform.txtTotCurrentYear.Text = "0"
        inform.txtTotForfeithed.Text = "0"
        inform.txtTotOthers.Text = "0"
        inform.txtTotUtilised.Text = "0"

        inform.txtCurrentYear.Text = "0"
        inform.txtForfeithed.Text = "0"
        inform.txtOthers.Text = "0"
        inform.txtUtilised.Text = "0"
        inform.txtHistoricalAdj.Text = "0"

    End Function

    ''' <summary>
    ''' Each total is B/F plus the current period. Group 1 is historical adjustment plus balance
    ''' B/F, group 2 is total current RA plus total other adjustments minus total forfeited, and
    ''' group 3 is group 1 plus group 2 minus total utilised. Example: totals 400, 0, 20 and 90 with
    ''' historical 10 and B/F 100 give 110, 380 and 400.
    ''' </summary>
    Private Sub CalculateGrandTotal(ByRef inform As Object)
        inform.txtTotCurrentYear.Text = CDbl(inform.txtBFCurrentYear.Text) + CDbl(inform.txtCurrentYear.Text)
        inform.txtTotForfeithed.Text = CDbl(inform.txtBFForfeithed.Text) + CDbl(inform.txtForfeithed.Text)
        inform.txtTotOthers.Text = CDbl(inform.txtBFOthers.Text) + CDbl(inform.txtOthers.Text)
        inform.txtTotUtilised.Text = CDbl(inform.txtBFUtilised.Text) + CDbl(inform.txtUtilised.Text)

        ' The groups read the total textboxes written just above, and group 3 reads groups 1 and
        ' 2, so these lines must stay in this order.
        inform.txtGrpAmt1.Text = CDbl(inform.txtHistoricalAdj.Text) + CDbl(inform.txtBalBF.Text)
        inform.txtGrpAmt2.Text = CDbl(inform.txtTotCurrentYear.Text) + CDbl(inform.txtTotOthers.Text) - CDbl(inform.txtTotForfeithed.Text)
        inform.txtGrpAmt3.Text = CDbl(inform.txtGrpAmt1.Text) + CDbl(inform.txtGrpAmt2.Text) - CDbl(inform.txtTotUtilised.Text)


    End Sub

    ''' <summary>
    ''' Moves the period combo to the period after the highest one saved for the current year, or
    ''' keeps it on the highest when that is already the maximum period. For example, with periods
    ''' saved up to 5 and a maximum of 12 it selects 6, and with 12 saved it stays on 12.
    ''' </summary>
    Private Sub retrieveNextPeriod(ByRef inform As Object)
        Dim dstReinvestmentAllowance As DataSet
        Dim dtblReinvestmentAllowance As DataTable
        Dim sHelp As String
        Dim sFiscalMonth As String
        Dim sSQL As Object

        Try
            sHelp = retrieveMaxPeriod("")

            sSQL = "SELECT MAX(CAST(FiscalMonth AS int)) As MaxMonth FROM Trx_ReinvestmentAllowance WHERE CompanyID ='" & gCompanyID & "' AND FiscalYear ='" & gCurrentYear & "'"
            dstReinvestmentAllowance = gf_ExecuteDataset(sSQL)
            sFiscalMonth = inform.cmbPeriod.SelectedValue
            dtblReinvestmentAllowance = dstReinvestmentAllowance.Tables(0)
            ' With no saved rows MAX returns NULL, so the combo keeps the period it already had.
            If dtblReinvestmentAllowance.Rows.Count > 0 Then
                If Not IsDBNull(dtblReinvestmentAllowance.Rows(0)("MaxMonth")) Then
                    sFiscalMonth = dtblReinvestmentAllowance.Rows(0)("MaxMonth")
                    ' This is a string comparison with the value from retrieveMaxPeriod. The
                    ' increment happens only while the highest saved period is below it.
                    If sFiscalMonth <> sHelp Then
                        sFiscalMonth = (CInt(sFiscalMonth) + 1).ToString
                        inform.cmbPeriod.SelectedValue = sFiscalMonth
                    Else
                        inform.cmbPeriod.SelectedValue = sFiscalMonth
                    End If
                End If
            End If
            dtblReinvestmentAllowance = Nothing

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Returns how many rows exist for the given period of the current year, matched through the
    ''' same int cast as retrieval. It also returns 0 when an exception occurs, so a failed query
    ''' looks the same as a missing row.
    ''' </summary>
    Public Function gf_CheckRow(ByRef inForm As Object, ByRef sFiscalMonth As String) As Integer
        Dim dstReinvestmentAllowance As DataSet
        Dim dtblReinvestmentAllowance As DataTable
        Dim sSQL As String
        Try
            gf_CheckRow = 0
            sSQL = "SELECT * FROM Trx_ReinvestmentAllowance WITH (NOLOCK) WHERE CompanyID ='" & gCompanyID & "' AND FiscalYear ='" & gCurrentYear & _
                                "' AND       CAST(FiscalMonth as int)='" & sFiscalMonth & "' "
            dstReinvestmentAllowance = gf_ExecuteDataset(sSQL)
            dtblReinvestmentAllowance = dstReinvestmentAllowance.Tables(0)
            gf_CheckRow = dtblReinvestmentAllowance.Rows.Count
            dtblReinvestmentAllowance = Nothing

        Catch ex As Exception
            gf_CheckRow = 0
            gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Function

    ''' <summary>
    ''' blnIsSave picks the save check or the delete check, and both run for the
    ''' "SingleTaxIncentive" key with the current UserGroupId. An exception is passed to the handler
    ''' and the function returns False.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean
        Try
            gf_ValidateUserSecurities = True

            If blnIsSave Then
                gf_ValidateUserSecurities = gf_ValidateAllowSaveForm("SingleTaxIncentive", UserGroupId)
            Else
                gf_ValidateUserSecurities = gf_ValidateAllowDeleteForm("SingleTaxIncentive", UserGroupId)
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False
        End Try
    End Function

End Class
