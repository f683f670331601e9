' Loads, edits and deletes per-period capital allowance summary rows for the current company and
' year, writing results onto a form passed in as a late-bound Object whose controls are reached by
' name. gf_IntializeForm fills the grid and the year and period lists. gf_RetrieveRecord or
' gf_RetrievePeriodSum then fill the text boxes for the chosen period, and gf_SaveRecord writes
' the manual figures back through an update or insert procedure. The shared state is the global
' company ID and current year plus the form's cmbYear and cmbPeriod selections, which most queries
' read, so the combo boxes must be populated before any retrieve, save or computation call. Save
' and delete both write an audit entry before touching the data.
Imports System.Data.SqlClient
''' <summary>
''' The parameterless overrides required by clsData have empty bodies; the working logic is in the
''' Overloads versions, which take the form or the period as arguments.
''' </summary>
Public Class clsCapitalAllowanceSum
    Inherits clsData

#Region " Class Member Declarations "
#End Region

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
    ''' Fills the grid with every stored period of the current year except '99', then fills the year
    ''' and period lists, then computes net adjusted income. Because inForm is an Object, every
    ''' control and column name here is resolved only at run time, so a renamed control fails inside
    ''' the Try and goes to the error handler.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef inForm As Object) As Boolean

        Dim dsCapitalAllowance As DataSet

        Try

            ' FiscalMonth is stored as text, so the cast makes the order numeric: period "10"
            ' sorts after "9" rather than between "1" and "2".
            dsCapitalAllowance = gf_ExecuteStoredProcedureDataSet(CommandType.Text, "Select * From Trx_CapitalAllowanceSummary Where CompanyID = @CompanyID" _
                                                   & " AND FiscalYear= @FiscalYear AND FiscalMonth <> '99' ORDER BY CAST(FiscalMonth as int)", _
                                                   New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20) With {.Value = gCompanyID}, _
                                                   New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20) With {.Value = gCurrentYear})

            ' The column lookups below use the columns created by binding this table, so they must
            ' come after the DataSource assignment. The hidden columns are the detail amounts that
            ' are not edited on this screen.
            inForm.dgCapitalAllowanceSum.DataSource = dsCapitalAllowance.Tables(0)
            inForm.dgCapitalAllowanceSum.Refresh()
            inForm.dgCapitalAllowanceSum.Columns("CompanyID").Visible = False
            inForm.dgCapitalAllowanceSum.Columns("NetBalancingAllowance").Visible = False
            inForm.dgCapitalAllowanceSum.Columns("InitialAllowance").Visible = False
            inForm.dgCapitalAllowanceSum.Columns("AnnualAllowance").Visible = False
            inForm.dgCapitalAllowanceSum.Columns("ResidualExpenditureBF").Visible = False
            inForm.dgCapitalAllowanceSum.Columns("ResidualExpenditureCF").Visible = False
            inForm.dgCapitalAllowanceSum.Columns("OtherAdjustment").Visible = False
            inForm.dgCapitalAllowanceSum.Columns("FiscalYear").HeaderText = "Year"
            inForm.dgCapitalAllowanceSum.Columns("FiscalMonth").HeaderText = "Period"
            inForm.dgCapitalAllowanceSum.Columns("HistoricalAdjustment").HeaderText = "Historical Adjustment"
            inForm.dgCapitalAllowanceSum.Columns("CapitalAllowanceForfeithed").HeaderText = "Capital Allowance Forfeithed "
            inForm.dgCapitalAllowanceSum.Columns("CapitalAllowanceUtilised").HeaderText = "Capital Allowance Utilised "
            inForm.dgCapitalAllowanceSum.Columns("IBAUtilised").HeaderText = "IBA Utilised"


            ' The same variable is reused for each following query, while the grid keeps its own
            ' reference to the bound table.
            dsCapitalAllowance.Dispose()


            'Populate Cmb year
            dsCapitalAllowance = gf_ExecuteStoredProcedureDataSet(CommandType.Text, "Select FiscalYear From M_Year Where CompanyID = @CompanyID", _
                                                   New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20) With {.Value = gCompanyID})

            ' DropDownList stops free typing, so SelectedValue can only be a FiscalYear taken from
            ' M_Year. Setting SelectedValue to gCurrentYear after ValueMember selects the row for
            ' the current year.
            inForm.cmbYear.DropDownStyle = ComboBoxStyle.DropDownList
            inForm.cmbYear.DataSource = dsCapitalAllowance.Tables(0)
            inForm.cmbYear.DisplayMember = dsCapitalAllowance.Tables(0).Columns(0).ToString
            inForm.cmbYear.ValueMember = dsCapitalAllowance.Tables(0).Columns(0).ToString
            inForm.cmbYear.SelectedValue = gCurrentYear

            dsCapitalAllowance.Dispose()

            ' The period list is built for gCurrentYear rather than for the year shown in cmbYear.
            ' It is ordered numerically for the same reason as the grid query.
            dsCapitalAllowance = gf_ExecuteStoredProcedureDataSet(CommandType.Text, "Select FiscalMonth From M_Period Where CompanyID = @CompanyID AND FiscalYear = @FiscalYear Order by CAST(FiscalMonth AS int)", _
                                                   New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20) With {.Value = gCompanyID}, _
                                                   New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20) With {.Value = gCurrentYear})


            inForm.cmbPeriod.DropDownStyle = ComboBoxStyle.DropDownList
            inForm.cmbPeriod.DataSource = dsCapitalAllowance.Tables(0)
            inForm.cmbPeriod.DisplayMember = dsCapitalAllowance.Tables(0).Columns(0).ToString
            inForm.cmbPeriod.ValueMember = dsCapitalAllowance.Tables(0).Columns(0).ToString


            ' In YEAR mode the user does not pick a period. The hidden cmbPeriod is set to the
            ' value from clsExtended.retrieveMaxPeriod, and later reads of the period use that
            ' value.
            If gTransactionYearType = "YEAR" Then
                inForm.cmbPeriod.Visible = False
                inForm.Label3.Visible = False
                inForm.cmbPeriod.Text = clsExtended.retrieveMaxPeriod("")
            Else
                inForm.cmbPeriod.Visible = True
                inForm.Label3.Visible = True
            End If

            ' getNetAdjustedIncome reads cmbYear and cmbPeriod, so it has to run after both lists
            ' are bound and selected.
            getNetAdjustedIncome(inForm)

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try


    End Function

    ''' <summary>
    ''' Deletes the row for the current company, gCurrentYear and the given period through a stored
    ''' procedure. sFormName only labels the audit entry. Neither ByRef argument is changed here.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef sFiscalMonth As String, ByRef sFormName As String) As Boolean
        Dim prmCompanyID As SqlParameter
        Dim prmFiscalMonth As SqlParameter
        Dim prmFiscalYear As SqlParameter
        Dim strProcedureName As String

        Try
            prmCompanyID = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            prmFiscalYear = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            prmFiscalMonth = New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 4)
            strProcedureName = "Finproc_Trx_CapitalAllowanceSummaryDelete"

            prmCompanyID.Value = gCompanyID
            prmFiscalYear.Value = gCurrentYear
            prmFiscalMonth.Value = sFiscalMonth
            ' The audit entry is written first; if gf_AuditTrialInsert returns False, Exit
            ' Function leaves before the delete procedure runs, so no row is removed without a
            ' recorded audit.
            If Not clsExtended.gf_AuditTrialInsert(sFormName, "", "", "", "", "", "", "", "", "", _
                                                            gCurrentYear, sFiscalMonth, "", "Delete", False) Then
                Exit Function
            End If
            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, strProcedureName, _
                                        prmCompanyID, prmFiscalYear, prmFiscalMonth)

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Saves the manual figures for the selected period. It looks for an existing row to choose
    ''' between the update and insert procedures, writes an audit entry, and then runs the chosen
    ''' procedure with every amount parameter.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef inForm As Object) As Boolean
        Dim dsCapitalAllowance As DataSet
        Dim prmHistoricalAdjustment As SqlParameter
        Dim prmNetBalancingAllowance As SqlParameter
        Dim prmInitialAllowance As SqlParameter
        Dim prmAnnualAllowance As SqlParameter
        Dim prmCapitalAllowanceForfeithed As SqlParameter
        Dim prmOtherAdjustment As SqlParameter
        Dim prmCapitalAllowanceUtilised As SqlParameter
        Dim prmResidualExpenditureBF As SqlParameter
        Dim prmResidualExpenditureCF As SqlParameter
        Dim prmIBAUtilised As SqlParameter

        Dim prmFiscalYear As SqlParameter
        Dim prmFiscalMonth As SqlParameter
        Dim prmCompanyID As SqlParameter
        Dim strProcedureName As String
        Dim strMode As String
        Dim strAuditTrialMode As String

        Try

            strMode = ""
            strAuditTrialMode = ""

            prmCompanyID = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            prmFiscalYear = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            prmFiscalMonth = New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)

            prmHistoricalAdjustment = New SqlParameter("@HistoricalAdjustment", SqlDbType.NVarChar, 20)
            prmNetBalancingAllowance = New SqlParameter("@NetBalancingAllowance", SqlDbType.NVarChar, 20)
            prmInitialAllowance = New SqlParameter("@InitialAllowance", SqlDbType.NVarChar, 20)
            prmAnnualAllowance = New SqlParameter("@AnnualAllowance", SqlDbType.NVarChar, 20)
            prmCapitalAllowanceForfeithed = New SqlParameter("@CapitalAllowanceForfeithed", SqlDbType.NVarChar, 20)
            prmOtherAdjustment = New SqlParameter("@OtherAdjustment", SqlDbType.NVarChar, 20)
            prmCapitalAllowanceUtilised = New SqlParameter("@CapitalAllowanceUtilised", SqlDbType.NVarChar, 20)
            prmResidualExpenditureBF = New SqlParameter("@ResidualExpenditureBF", SqlDbType.NVarChar, 20)
            prmResidualExpenditureCF = New SqlParameter("@ResidualExpenditureCF", SqlDbType.NVarChar, 20)
            prmIBAUtilised = New SqlParameter("@IBAUtilised", SqlDbType.NVarChar, 20)

            ' The existence check compares the numeric value of FiscalMonth, so a stored '01'
            ' matches a selected period of 1. When no period is selected, If() sends DBNull, the
            ' equality matches no rows, and the insert path is chosen.
            dsCapitalAllowance = gf_ExecuteStoredProcedureDataSet(CommandType.Text, "Select * From Trx_CapitalAllowanceSummary Where CompanyID = @CompanyID" & " AND FiscalYear = @FiscalYear" & " AND CAST(FiscalMonth as Int) = @FiscalMonth", _
                                                   New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20) With {.Value = gCompanyID}, _
                                                   New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20) With {.Value = gCurrentYear}, _
                                                   New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20) With {.Value = If(inForm.cmbPeriod.SelectedValue, DBNull.Value)})


            ' For example, if a row already exists for period 3 of the current year, the update
            ' procedure runs and the audit mode is "Update"; otherwise the insert procedure runs
            ' with "Insert".
            If dsCapitalAllowance.Tables(0).Rows.Count > 0 Then
                strProcedureName = "Finproc_Trx_CapitalAllowanceSummaryUpdate"
                strMode = "Update"
            Else
                strProcedureName = "Finproc_Trx_CapitalAllowanceSummaryInsert"
                strMode = "Insert"
            End If

            prmCompanyID.Value = gCompanyID
            prmFiscalYear.Value = gCurrentYear
            prmFiscalMonth.Value = inForm.cmbPeriod.SelectedValue

            ' The manual amounts come from the text boxes ending in "1", which gf_RetrieveRecord
            ' fills from the CAManual column; the plain and "2" boxes (linked and total values)
            ' are not saved.
            prmHistoricalAdjustment.Value = IsDBNumberNull(inForm.txtHistoricalAdjustment.Text)
            ' Net balancing allowance and both residual expenditure amounts are sent as "0" on
            ' every save from this form.
            prmNetBalancingAllowance.Value = "0"
            prmInitialAllowance.Value = IsDBNumberNull(inForm.txtInitialAllowance.Text)
            prmAnnualAllowance.Value = IsDBNumberNull(inForm.txtAnnualAllowance.Text)
            prmCapitalAllowanceForfeithed.Value = IsDBNumberNull(inForm.txtForfeithed1.Text)
            prmOtherAdjustment.Value = IsDBNumberNull(inForm.txtOtherAdjustment1.Text)
            prmCapitalAllowanceUtilised.Value = IsDBNumberNull(inForm.txtCAUtilised1.Text)
            prmResidualExpenditureBF.Value = "0"
            prmResidualExpenditureCF.Value = "0"
            prmIBAUtilised.Value = IsDBNumberNull(inForm.txtIBAUtilised1.Text)

            ' strAuditTrialMode stays empty while strMode carries Update or Insert. If the audit
            ' insert returns False, the save is abandoned before any data is written.
            If Not clsExtended.gf_AuditTrialInsert(inForm.Name, "", "", "", "", "", "", "", "", "", _
                                                       prmFiscalYear.Value, prmFiscalMonth.Value, strAuditTrialMode, strMode, False) Then
                Exit Function
            End If

            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, strProcedureName, _
                                                prmCompanyID, prmFiscalYear, prmFiscalMonth, _
                                                prmHistoricalAdjustment, prmNetBalancingAllowance, _
                                                prmInitialAllowance, prmAnnualAllowance, _
                                                prmCapitalAllowanceForfeithed, prmOtherAdjustment, _
                                                prmCapitalAllowanceUtilised, prmResidualExpenditureBF, _
                                                prmResidualExpenditureCF, prmIBAUtilised, Nothing)


        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)

        End Try

    End Function

    ''' <summary>
    ''' Runs the summary report procedure for the year in cmbYear and the given period, then copies
    ''' each returned figure into the text box matched by its Description text. With sRetType
    ''' "NextPeriod" it first moves cmbPeriod forward and writes the new period back into
    ''' sFiscalMonth, so the caller's variable changes too.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef inForm As Object, ByRef sFiscalMonth As String, Optional ByVal sRetType As String = "") As Boolean

        Dim prmFiscalMonth As SqlParameter
        Dim prmFiscalYear As SqlParameter
        Dim prmCompanyID As SqlParameter
        Dim dsCapitalAllowance As DataSet
        Dim strProcName As String
        Dim prmReturnOutput As SqlParameter

        Try
            prmCompanyID = New SqlParameter("@sCompanyID", SqlDbType.NVarChar, 20)
            prmFiscalYear = New SqlParameter("@sYear", SqlDbType.NVarChar, 20)
            prmFiscalMonth = New SqlParameter("@sPeriod", SqlDbType.NVarChar, 20)
            prmReturnOutput = New SqlParameter("@bReturnResult", SqlDbType.Bit)

            ' retrieveNextPeriod changes the cmbPeriod selection, so sFiscalMonth is reread from
            ' the combo to make the query use the moved period.
            If sRetType = "NextPeriod" Then
                retrieveNextPeriod(inForm)
                sFiscalMonth = inForm.cmbPeriod.SelectedValue
            End If

            strProcName = "Finproc_Rpt_SummaryeCapitalAllowances"


            prmCompanyID.Value = gCompanyID
            ' The year comes from the cmbYear selection here, whereas save, delete and the row
            ' checks use gCurrentYear.
            prmFiscalYear.Value = inForm.cmbYear.SelectedValue
            prmFiscalMonth.Value = sFiscalMonth
            prmReturnOutput.Value = 1

            dsCapitalAllowance = gf_ExecuteStoredProcedureDataSet(CommandType.StoredProcedure, strProcName, prmFiscalYear, prmFiscalMonth, _
                                       prmCompanyID, prmReturnOutput)


            With dsCapitalAllowance.Tables(0)
                If .Rows.Count > 0 Then

                    ' The first row's year and period are pushed back into the combo boxes so the
                    ' form shows the period the procedure returned.
                    inForm.cmbYear.SelectedValue = .Rows(0).Item("FiscalYear")
                    inForm.cmbPeriod.SelectedValue = .Rows(0).Item("FiscalMonth")

                    Dim i As Integer
                    ' Rows are matched by exact Description text; a row matching none of the
                    ' branches is ignored, and if a description appears twice the later row
                    ' overwrites the boxes. Forfeithed, CA Utilised, IBA Utilised and Other
                    ' Adjustment each fill three boxes: the plain box from LinktoCASchedule, the
                    ' "1" box from CAManual and the "2" box from Total.
                    For i = 0 To .Rows.Count - 1
                        If .Rows(i).Item("Description") = "Capital Allowance B/F" Then
                            inForm.txtCABF.Text = .Rows(i).Item("Total")
                        ElseIf .Rows(i).Item("Description") = "Historical Adjustment" Then
                            inForm.txtHistoricalAdjustment.Text = .Rows(i).Item("Total")
                        ElseIf .Rows(i).Item("Description") = "Initial Allowance" Then
                            inForm.txtCAInitialAllowance.Text = .Rows(i).Item("Total")
                        ElseIf .Rows(i).Item("Description") = "Annual Allowance" Then
                            inForm.txtCAAnnualAllowance.Text = .Rows(i).Item("Total")
                        ElseIf .Rows(i).Item("Description") = "Initial Allowance Tax Written Down" Then
                            inForm.txtInitialAllowance.Text = .Rows(i).Item("Total")
                        ElseIf .Rows(i).Item("Description") = "Annual Allowance Tax Written Down" Then
                            inForm.txtAnnualAllowance.Text = .Rows(i).Item("Total")
                        ElseIf .Rows(i).Item("Description") = "Capital Allowance Forfeithed" Then
                            inForm.txtForfeithed.Text = .Rows(i).Item("LinktoCASchedule")
                            inForm.txtForfeithed1.Text = .Rows(i).Item("CAManual")
                            inForm.txtForfeithed2.Text = .Rows(i).Item("Total")
                        ElseIf .Rows(i).Item("Description") = "Capital Allowance Utilised" Then
                            inForm.txtCAUtilised.Text = .Rows(i).Item("LinktoCASchedule")
                            inForm.txtCAUtilised1.Text = .Rows(i).Item("CAManual")
                            inForm.txtCAUtilised2.Text = .Rows(i).Item("Total")
                        ElseIf .Rows(i).Item("Description") = "IBA Utilised" Then
                            inForm.txtIBAUtilised.Text = .Rows(i).Item("LinktoCASchedule")
                            inForm.txtIBAUtilised1.Text = .Rows(i).Item("CAManual")
                            inForm.txtIBAUtilised2.Text = .Rows(i).Item("Total")
                        ElseIf .Rows(i).Item("Description") = "Other Adjustment" Then
                            inForm.txtOtherAdjustment.Text = .Rows(i).Item("LinktoCASchedule")
                            inForm.txtOtherAdjustment1.Text = .Rows(i).Item("CAManual")
                            inForm.txtOtherAdjustment2.Text = .Rows(i).Item("Total")
                        ElseIf .Rows(i).Item("Description") = "Net Balancing Allowance/(Charges)" Then
                            inForm.txtCANetBalancing.Text = .Rows(i).Item("Total")
                        ElseIf .Rows(i).Item("Description") = "Balance Carry Forward" Then
                            inForm.txtManualTotal3.Text = .Rows(i).Item("Total")
                        ElseIf .Rows(i).Item("Description") = "Sub Total" Then
                            inForm.txtManualTotal2.Text = .Rows(i).Item("Total")
                        End If
                    Next
                End If
            End With

            ' Net adjusted income is recalculated for the period now selected, which may differ
            ' from the argument after a NextPeriod move.
            getNetAdjustedIncome(inForm)


        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try


    End Function

    ''' <summary>
    ''' Clears earlier error markers and then checks one rule: the manual forfeithed amount in
    ''' txtForfeithed1 must not be negative. For "-5", the error provider marks that box with the
    ''' NegativeValue message and the function returns False.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef inForm As Object) As Boolean
        Try
            ' The result starts as True, so it stays True unless a check fails.
            gf_Validate = True

            'clear error provider
            mdiMain.ErrorProvider.Clear()

            'check for negative value
            If IsDBNumberNull(inForm.txtForfeithed1.Text) < 0 Then
                mdiMain.ErrorProvider.SetError(inForm.txtForfeithed1, _
                                               resourcesError.GetString("NegativeValue"))
                gf_Validate = False
                Exit Function
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
        End Try

    End Function

    ''' <summary>
    ''' Runs the computation procedure for the selected year and period and shows its output in
    ''' txtNetAdjIncome, with "0" when the output is database NULL. There is no Try here, so any
    ''' failure surfaces in the caller's handler; both callers wrap the call in Try.
    ''' </summary>
    Private Sub getNetAdjustedIncome(ByRef inform As Object)

        Dim prmCompanyID As New SqlParameter("@sCompanyID", SqlDbType.NVarChar, 20)
        Dim prmYear As New SqlParameter("@sYear", SqlDbType.NVarChar, 20)
        Dim prmPeriod As New SqlParameter("@sPeriod", SqlDbType.NVarChar, 20)
        ' The output is declared as text of up to 25 characters and is copied into the text box
        ' without numeric conversion.
        Dim prmNetIncome As New SqlParameter("@nNetAdjIncomeRtn", SqlDbType.NVarChar, 25)
        Dim strProcName As String = "Finproc_Trx_CapitalAllowanceSummary_Computation"


        prmCompanyID.Value = gCompanyID
        prmYear.Value = inform.cmbYear.SelectedValue
        prmPeriod.Value = inform.cmbPeriod.SelectedValue

        prmNetIncome.Direction = ParameterDirection.Output

        gf_ExecuteStoredProcedure(CommandType.StoredProcedure, strProcName, prmCompanyID, _
                                 prmYear, prmPeriod, prmNetIncome)

        If IsDBNull(prmNetIncome.Value) Then
            inform.txtNetAdjIncome.Text = "0"
        Else
            inform.txtNetAdjIncome.Text = prmNetIncome.Value
        End If

    End Sub


    ''' <summary>
    ''' Fills the period's automatic figures. The first procedure gives the brought-forward total
    ''' for txtCABF. The second gives initial and annual allowance totals and their tax written down
    ''' amounts. gf_RetrieveSum then adds the totals of earlier periods. Every NULL output is shown
    ''' as "0".
    ''' </summary>
    Function gf_RetrievePeriodSum(ByRef inForm As Object) As Boolean

        Try

            Dim prmCompanyID As New SqlParameter("@sCompanyID", SqlDbType.NVarChar, 20)
            Dim prmYear As New SqlParameter("@sYear", SqlDbType.NVarChar, 20)
            Dim prmPeriod As New SqlParameter("@sPeriod", SqlDbType.NVarChar, 20)

            Dim prmTotalIA As New SqlParameter("@TotalIA", SqlDbType.Float)
            Dim prmTotalAA As New SqlParameter("@TotalAA ", SqlDbType.Float)
            Dim prmTotalTaxIA As New SqlParameter("@TotalTaxIA", SqlDbType.Float)
            Dim prmTotalTaxAA As New SqlParameter("@TotalTaxAA ", SqlDbType.Float)
            Dim prmTotalBF As New SqlParameter("@TotalBF ", SqlDbType.Float)

            Dim strProcName As String = "Movement_CapitalAllowanceBF_Summary"

            prmCompanyID.Value = gCompanyID
            prmYear.Value = inForm.cmbYear.SelectedValue
            prmPeriod.Value = inForm.cmbPeriod.SelectedValue
            ' Only the brought-forward parameter is marked as output for the first call; the four
            ' allowance outputs get their direction just before the second procedure, which is the
            ' only call they are passed to.
            prmTotalBF.Direction = ParameterDirection.Output

            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, strProcName, prmCompanyID, _
                                     prmYear, prmPeriod, prmTotalBF)

            If IsDBNull(prmTotalBF.Value) Then
                inForm.txtCABF.Text = "0"
            Else
                inForm.txtCABF.Text = prmTotalBF.Value
            End If

            strProcName = "Movement_CapitalAllowance_Summary"
            prmTotalIA.Direction = ParameterDirection.Output
            prmTotalAA.Direction = ParameterDirection.Output
            prmTotalTaxIA.Direction = ParameterDirection.Output
            prmTotalTaxAA.Direction = ParameterDirection.Output

            ' The company, year and period parameter objects from the first call are passed again
            ' here, so both procedures see the same selection.
            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, strProcName, prmCompanyID, _
                                      prmYear, prmPeriod, prmTotalIA, prmTotalAA, _
                                      prmTotalTaxIA, prmTotalTaxAA)

            If IsDBNull(prmTotalIA.Value) Then
                inForm.txtCAInitialAllowance.Text = "0"
            Else
                inForm.txtCAInitialAllowance.Text = prmTotalIA.Value
            End If

            If IsDBNull(prmTotalAA.Value) Then
                inForm.txtCAAnnualAllowance.Text = "0"
            Else
                inForm.txtCAAnnualAllowance.Text = prmTotalAA.Value
            End If

            If IsDBNull(prmTotalTaxIA.Value) Then
                inForm.txtInitialAllowance.Text = "0"
            Else
                inForm.txtInitialAllowance.Text = prmTotalTaxIA.Value
            End If

            If IsDBNull(prmTotalTaxAA.Value) Then
                inForm.txtAnnualAllowance.Text = "0"
            Else
                inForm.txtAnnualAllowance.Text = prmTotalTaxAA.Value
            End If

            ' This last step fills the linked boxes (txtForfeithed, txtOtherAdjustment,
            ' txtIBAUtilised, txtCAUtilised), which gf_RetrieveRecord otherwise fills from
            ' LinktoCASchedule.
            gf_RetrieveSum(inForm)

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Function

    ''' <summary>
    ''' Sums the four manual columns over all saved periods of gCurrentYear that come numerically
    ''' before the selected one. For example, with period 4 selected, rows for periods 1, 2 and 3
    ''' are added. ISNULL turns an empty set into 0, so the first period shows zeros.
    ''' </summary>
    Private Function gf_RetrieveSum(ByRef inForm As Object) As Boolean
        Dim dsSumCapitalAllowance As DataSet
        Try

            dsSumCapitalAllowance = gf_ExecuteStoredProcedureDataSet(CommandType.Text, "Select ISNULL(SUM(CapitalAllowanceForfeithed),0) AS CapitalAllowanceForfeithed, ISNULL(SUM(OtherAdjustment),0) AS OtherAdjustment " & _
                                                        ",ISNULL(SUM(IBAUtilised),0) AS IBAUtilised, ISNULL(SUM(CapitalAllowanceUtilised),0) AS CapitalAllowanceUtilised From Trx_CapitalAllowanceSummary Where CompanyID = @CompanyID" & " AND FiscalYear = @FiscalYear" & " AND CAST(FiscalMonth as int) < @FiscalMonth", _
                                                        New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20) With {.Value = gCompanyID}, _
                                                        New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20) With {.Value = gCurrentYear}, _
                                                        New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20) With {.Value = If(inForm.cmbPeriod.SelectedValue, DBNull.Value)})

            ' An aggregate query without GROUP BY returns one row even when nothing matches, so
            ' the four boxes receive numbers, zero when no earlier period exists.
            With dsSumCapitalAllowance.Tables(0)
                If .Rows.Count > 0 Then
                    If .Rows(0).Item("CapitalAllowanceForfeithed").ToString <> "" Then
                        inForm.txtForfeithed.Text = .Rows(0).Item("CapitalAllowanceForfeithed")
                        inForm.txtOtherAdjustment.Text = .Rows(0).Item("OtherAdjustment")
                        inForm.txtIBAUtilised.Text = .Rows(0).Item("IBAUtilised")
                        inForm.txtCAUtilised.Text = .Rows(0).Item("CapitalAllowanceUtilised")
                    End If
                End If
            End With

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Moves cmbPeriod to the period after the highest one saved for gCurrentYear, excluding '99'.
    ''' If the highest saved period already equals the year's maximum period, the combo stays on
    ''' that last period instead. If nothing is saved, MAX returns NULL and the selection is left
    ''' unchanged.
    ''' </summary>
    Private Sub retrieveNextPeriod(ByRef inform As Object)

        Dim dsMonth As DataSet
        Dim strMaxMonth As String
        Dim strMonth As String
        Dim strSQL As Object

        Try
            'get the maximum period for the year settings
            strMaxMonth = clsExtended.retrieveMaxPeriod("")

            ' The cast makes MAX numeric, so saved periods "9" and "10" give 10 rather than the
            ' text maximum "9".
            strSQL = "SELECT MAX(CAST(FiscalMonth AS int)) As MaxMonth FROM " _
                            & "Trx_CapitalAllowanceSummary WHERE CompanyID=@CompanyID AND FiscalYear=@FiscalYear AND CAST(FiscalMonth as int) <> '99'"
            dsMonth = gf_ExecuteStoredProcedureDataSet(CommandType.Text, strSQL, _
                                                   New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20) With {.Value = gCompanyID}, _
                                                   New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20) With {.Value = gCurrentYear})

            strMonth = inform.cmbPeriod.SelectedValue

            With dsMonth.Tables(0)
                If .Rows.Count > 0 Then

                    If Not IsDBNull(.Rows(0).Item("MaxMonth")) Then
                        Dim strRetMonth As String
                        strRetMonth = .Rows(0).Item("MaxMonth")

                        ' For example, with periods 1 to 4 saved and a maximum of 12, strRetMonth
                        ' is "4" and period 5 is selected; with period 12 saved, the strings are
                        ' equal and 12 stays selected.
                        If strRetMonth <> strMaxMonth Then
                            strMonth = CInt(strRetMonth) + 1
                            inform.cmbPeriod.SelectedValue = strMonth
                        Else
                            inform.cmbPeriod.SelectedValue = strRetMonth
                        End If

                    End If

                End If
            End With

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Returns how many rows exist for the current company, gCurrentYear and the given period,
    ''' compared numerically. A null period becomes DBNull and matches nothing, and any exception
    ''' gives 0.
    ''' </summary>
    Public Function gf_CheckRow(ByRef inForm As Object, ByRef sFiscalMonth As String) As Integer
        Dim dsCapitalAllowance As DataSet
        Try

            dsCapitalAllowance = gf_ExecuteStoredProcedureDataSet(CommandType.Text, "Select * From Trx_CapitalAllowanceSummary Where CompanyID = @CompanyID" _
                                                    & " AND FiscalYear = @FiscalYear" & " AND CAST(FiscalMonth as int) = @FiscalMonth", _
                                                    New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20) With {.Value = gCompanyID}, _
                                                    New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20) With {.Value = gCurrentYear}, _
                                                    New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20) With {.Value = If(CObj(sFiscalMonth), DBNull.Value)})

            gf_CheckRow = dsCapitalAllowance.Tables(0).Rows.Count

        Catch ex As Exception
            gf_CheckRow = 0
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Function

    ''' <summary>
    ''' Checks the save right (blnIsSave True) or the delete right for the object name
    ''' SingleUtiliseCA and the user's group. Any exception, such as CInt failing on a non-numeric
    ''' group string, returns False.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean

        Dim strObjectName As String
        Dim strGroupID As String
        Dim blnReturn As Boolean

        Try

            gf_ValidateUserSecurities = True

            If blnIsSave Then

                strObjectName = "SingleUtiliseCA"
                ' The group ID is passed as a string and read back after the call into
                ' UserGroupId, so the global holds whatever the permission helper leaves in
                ' strGroupID.
                strGroupID = CStr(UserGroupId)
                blnReturn = gf_ValidateAllowSaveForm(strObjectName, strGroupID)
                UserGroupId = CInt(strGroupID)

                gf_ValidateUserSecurities = blnReturn
            Else
                strObjectName = "SingleUtiliseCA"
                strGroupID = CStr(UserGroupId)
                blnReturn = gf_ValidateAllowDeleteForm(strObjectName, strGroupID)
                UserGroupId = CInt(strGroupID)

                gf_ValidateUserSecurities = blnReturn

            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False
        End Try

    End Function

End Class
