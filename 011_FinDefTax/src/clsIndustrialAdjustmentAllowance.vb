Imports System.Data.SqlClient
Imports FMerge.Utility
Public Class clsIndustrialAdjustmentAllowance
    Inherits clsData
    ''' <summary>
    ''' CampID, Fyear and Fmonth are filled by gf_SaveRecord from the row that already exists for
    ''' the company, current year and selected period, or set to Nothing when there is none. Their
    ''' comparison with the current context then chooses between the update and insert procedures.
    ''' </summary>
    Public CampID As String
    Public Fyear As String
    Public Fmonth As String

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
    ''' Returns True for any form passed in. An exception is passed to gclsError.gf_ErrorHandler and
    ''' is not rethrown.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef inForm As Object) As Boolean
        Try
            gf_Validate = True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Function

    ''' <summary>
    ''' Fills the grid, then the period combo, then the year combo. The one ds variable is reused
    ''' for each query and disposed between them, so each block must finish binding before the next
    ''' query replaces it.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef inForm As Object) As Boolean

        Dim ds As DataSet
        ' Period 99 is left out of the grid. Because FiscalMonth is cast to int, the rows sort
        ' numerically: for example 1, 2, 9, 10 rather than the text order 1, 10, 2, 9.
        ds = gf_ExecuteDataset("Select * From Trx_IndustrialAdjustmentAllowance Where CompanyID = '" & gCompanyID & "' AND CAST(FiscalMonth as int)<> '99' AND FiscalYear='" & gCurrentYear & "' ORDER BY CAST(FiscalMonth as int)")
        inForm.dgInAdjAllow.DataSource = ds.Tables(0)
        inForm.dgInAdjAllow.Refresh()

        ' The hidden columns remain in the bound table, so later code can still read them from the
        ' grid's data source.
        inForm.dgInAdjAllow.Columns("CompanyID").Visible = False
        inForm.dgInAdjAllow.Columns("Description").Visible = False
        inForm.dgInAdjAllow.Columns("HistoricalAdjustment").Visible = False
        inForm.dgInAdjAllow.Columns("OtherAdjustment").Visible = False

        inForm.dgInAdjAllow.Columns("FiscalYear").HeaderText = "Year"
        inForm.dgInAdjAllow.Columns("FiscalMonth").HeaderText = "Period"
        inForm.dgInAdjAllow.Columns("CurrentYear").HeaderText = "Current IAA"
        inForm.dgInAdjAllow.Columns("AmountForfeithed").HeaderText = "Amount Forfeithed"
        inForm.dgInAdjAllow.Columns("Utilised").HeaderText = "IAA Utilised"
        inForm.dgInAdjAllow.Columns("OtherAdjustment").HeaderText = "Other Adjustment"

        ' The DataSet is disposed while its first table is still bound as the grid's DataSource,
        ' and the variable is then reused for the period list.
        ds.Dispose()

        ' The period list comes from M_Period for the company and current year. The int cast makes
        ' 10 follow 9 instead of 1.
        ds = gf_ExecuteDataset("Select FiscalMonth From M_Period Where CompanyID ='" & gCompanyID & "' AND FiscalYear ='" & gCurrentYear & "'Order by CAST(FiscalMonth AS int)")

        inForm.cmbPeriod.DropDownStyle = ComboBoxStyle.DropDownList
        inForm.cmbPeriod.DataSource = ds.Tables(0)
        inForm.cmbPeriod.DisplayMember = ds.Tables(0).Columns(0).ToString
        inForm.cmbPeriod.ValueMember = ds.Tables(0).Columns(0).ToString

        ' In YEAR mode the user never picks a period. The hidden combo is set to whatever
        ' retrieveMaxPeriod("") returns, so saves and lookups for that year go to that single
        ' period.
        If gTransactionYearType = "YEAR" Then
            inForm.cmbPeriod.Visible = False
            inForm.lblPeriod.Visible = False
            inForm.cmbPeriod.Text = retrieveMaxPeriod("")
        Else
            inForm.cmbPeriod.Visible = True
            inForm.lblPeriod.Visible = True
        End If

        ds.Dispose()

        ds = gf_ExecuteDataset("Select FiscalYear From M_Year Where CompanyID ='" & gCompanyID & "'")

        inForm.cmbYear.DropDownStyle = ComboBoxStyle.DropDownList
        inForm.cmbYear.DataSource = ds.Tables(0)
        inForm.cmbYear.DisplayMember = ds.Tables(0).Columns(0).ToString
        inForm.cmbYear.ValueMember = ds.Tables(0).Columns(0).ToString


        ' Selects the current year in the year combo, which is bound to FiscalYear, so that
        ' gf_RetrieveRecord and gf_DeleteRecord read the year from it.
        inForm.cmbYear.SelectedValue = gCurrentYear


    End Function

    ''' <summary>
    ''' Runs the computation procedure for the company, the year selected in cmbYear and sMonthID.
    ''' It copies the output parameters into the form's text boxes and then derives the running
    ''' totals in the form. sMonthID is ByRef, so the caller sees the period that NextPeriod mode
    ''' moves to.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef inForm As Object, ByRef sMonthID As String, Optional ByVal sRetType As String = "") As Boolean
        Try
            Dim cbfAmtForfeith As SqlParameter
            Dim cbfCurYear As SqlParameter
            Dim cbfHistoricalAdj As SqlParameter
            Dim cbfOtherAdj As SqlParameter
            Dim cbfUtilised As SqlParameter
            Dim nBalBF As SqlParameter
            Dim nCapitalAllow As SqlParameter
            Dim nHistoricalAdj As SqlParameter
            Dim nIBAUtilised As SqlParameter
            Dim nIAAUtilised As SqlParameter
            Dim nNetAdjIncome As SqlParameter
            Dim nOtherAdjustment As SqlParameter
            Dim nCurYear As SqlParameter
            Dim nAmtForfeith As SqlParameter
            Dim nUtilised As SqlParameter
            Dim nStatutoryIncome As SqlParameter


            Dim sCompanyID As SqlParameter
            Dim sYear As SqlParameter
            Dim sPeriod As SqlParameter
            Dim sSPNAme, sSQL As String

            sCompanyID = New SqlParameter("@sCompanyID", SqlDbType.NVarChar, 20)
            sYear = New SqlParameter("@sYear", SqlDbType.NVarChar, 20)
            sPeriod = New SqlParameter("@sPeriod", SqlDbType.NVarChar, 20)

            nNetAdjIncome = New SqlParameter("@nNetAdjIncome", SqlDbType.Float)
            nCapitalAllow = New SqlParameter("@nCapitalAllowance", SqlDbType.Float)
            nIBAUtilised = New SqlParameter("@nIBAUtilised", SqlDbType.Float)
            nIAAUtilised = New SqlParameter("@nIAAUtilised", SqlDbType.Float)
            nStatutoryIncome = New SqlParameter("@nStatutoryIncome", SqlDbType.Float)
            nBalBF = New SqlParameter("@nBalanceBF ", SqlDbType.Float)
            cbfHistoricalAdj = New SqlParameter("@cbfHistoricalAdjustment", SqlDbType.Float)
            cbfCurYear = New SqlParameter("@cbfCurrentYear", SqlDbType.Float)
            cbfOtherAdj = New SqlParameter("@cbfOtherAdjustment", SqlDbType.Float)
            cbfAmtForfeith = New SqlParameter("@cbfAmountForfeithed", SqlDbType.Float)
            cbfUtilised = New SqlParameter("@cbfUtilised ", SqlDbType.Float)
            nHistoricalAdj = New SqlParameter("@HistoricalAdjustment", SqlDbType.Float)
            nCurYear = New SqlParameter("@CurrentYear", SqlDbType.Float)
            nOtherAdjustment = New SqlParameter("@OtherAdjustment", SqlDbType.Float)
            nAmtForfeith = New SqlParameter("@AmountForfeithed", SqlDbType.Float)
            nUtilised = New SqlParameter("@Utilised ", SqlDbType.Float)


            ' In NextPeriod mode retrieveNextPeriod moves cmbPeriod first, and the new selection
            ' is copied back into sMonthID before it becomes the @sPeriod input.
            If sRetType = "NextPeriod" Then
                Call retrieveNextPeriod(inForm)
                sMonthID = inForm.cmbPeriod.SelectedValue
            End If

            sSPNAme = "Finproc_Trx_IndustrialAdjustmentAllowance_Computation"
            sCompanyID.Value = gCompanyID
            sYear.Value = inForm.cmbYear.SelectedValue
            sPeriod.Value = sMonthID

            ' All sixteen numeric parameters are outputs only. Their values are read after
            ' gf_ExecuteStoredProcedure returns, and only some of them are shown on the form.
            nNetAdjIncome.Direction = ParameterDirection.Output
            nCapitalAllow.Direction = ParameterDirection.Output
            nIBAUtilised.Direction = ParameterDirection.Output
            nIAAUtilised.Direction = ParameterDirection.Output
            nStatutoryIncome.Direction = ParameterDirection.Output
            nBalBF.Direction = ParameterDirection.Output
            cbfHistoricalAdj.Direction = ParameterDirection.Output
            cbfCurYear.Direction = ParameterDirection.Output
            cbfOtherAdj.Direction = ParameterDirection.Output
            cbfAmtForfeith.Direction = ParameterDirection.Output
            cbfUtilised.Direction = ParameterDirection.Output
            nHistoricalAdj.Direction = ParameterDirection.Output
            nCurYear.Direction = ParameterDirection.Output
            nOtherAdjustment.Direction = ParameterDirection.Output
            nAmtForfeith.Direction = ParameterDirection.Output
            nUtilised.Direction = ParameterDirection.Output

            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSPNAme, sCompanyID, sYear, sPeriod, nNetAdjIncome, nCapitalAllow, nIBAUtilised, nIAAUtilised, nStatutoryIncome, nBalBF, cbfHistoricalAdj, cbfCurYear, cbfOtherAdj, cbfAmtForfeith, cbfUtilised, nHistoricalAdj, nCurYear, nOtherAdjustment, nAmtForfeith, nUtilised)

            ' Every amount box is reset to "0" before the outputs are written. Boxes that are not
            ' written below, such as txtCAUtilised, txtIBAUtilised and txtTotal, therefore show
            ' zero instead of the previous period's figures.
            InitializeValue(inForm)

            ' Reapplies the period so that the combo matches the period the procedure was run for.
            inForm.cmbPeriod.SelectedValue = sMonthID

            ' The CDbl sums further down need each of these texts to parse as a number. If one
            ' does not, CDbl throws and control jumps to the Catch, so totals after that point
            ' keep their "0" from InitializeValue.
            inForm.txtNetAdjIncome.Text = nNetAdjIncome.Value.ToString()
            inForm.txtBalBF.Text = nBalBF.Value.ToString()
            inForm.txtHistoricalAdj.Text = nHistoricalAdj.Value.ToString()
            inForm.txtCurrentYear.Text = nCurYear.Value.ToString()
            inForm.txtAmt.Text = nAmtForfeith.Value.ToString()
            inForm.txtOthers.Text = nOtherAdjustment.Value.ToString()
            inForm.txtUtilised.Text = nUtilised.Value.ToString()

            inForm.txtBFCurrentYear.Text = cbfCurYear.Value.ToString()
            inForm.txtBFAmt.Text = cbfAmtForfeith.Value.ToString()
            inForm.txtBFOthers.Text = cbfOtherAdj.Value.ToString()
            inForm.txtBFUtilised.Text = cbfUtilised.Value.ToString()

            ' Each total is the brought-forward figure plus the current-period figure. For
            ' example, 1000 brought forward plus 500 for the current year gives txtTotCurrentYear
            ' = 1500. The Double result is written back into Text.
            inForm.txtTotCurrentYear.Text = CDbl(inForm.txtBFCurrentYear.Text) + CDbl(inForm.txtCurrentYear.Text)
            inForm.txtTotAmt.Text = CDbl(inForm.txtBFAmt.Text) + CDbl(inForm.txtAmt.Text)
            inForm.txtTotOthers.Text = CDbl(inForm.txtBFOthers.Text) + CDbl(inForm.txtOthers.Text)
            inForm.txtTotUtilised.Text = CDbl(inForm.txtBFUtilised.Text) + CDbl(inForm.txtUtilised.Text)

            'Remarks
            sSQL = "SELECT Description FROM Trx_IndustrialAdjustmentAllowance " & _
                    "Where CompanyID ='" & gCompanyID & "' AND FiscalYear ='" & inForm.cmbYear.SelectedValue & "' " & _
                    "AND CAST(FiscalMonth as int)='" & sMonthID & "' "
            ' The remarks come from the Description of the stored row for the company, the
            ' selected year and the period.
            Dim ds As DataSet = gf_ExecuteDataset(sSQL)
            Dim dtTable As DataTable = ds.Tables(0)

            ' If no row is saved yet for that period, the remarks box is cleared so that text from
            ' the previous period does not remain.
            If dtTable.Rows.Count > 0 Then
                inForm.txtRemarks.Text = dtTable.Rows(0)("Description")
            Else
                inForm.txtRemarks.Text = ""
            End If
            dtTable = Nothing

            ' Group 1 is the opening position: balance brought forward plus historical adjustment.
            ' For example, 100 + 20 = 120.
            inForm.txtGroupTotal1.Text = CDbl(inForm.txtBalBF.Text) + CDbl(inForm.txtHistoricalAdj.Text)
            ' Group 2 adds the total current-year IAA and other adjustments, then subtracts the
            ' amount forfeited. For example, 1500 + 50 - 200 = 1350.
            inForm.txtGroupTotal2.Text = CDbl(inForm.txtTotCurrentYear.Text) + CDbl(inForm.txtTotOthers.Text) - CDbl(inForm.txtTotAmt.Text)
            ' Group 3 combines the two groups and subtracts the total utilised. It reads the group
            ' boxes just written above, so those two lines must come first. For example, 120 +
            ' 1350 - 300 = 1170.
            inForm.txtGroupTotal3.Text = CDbl(inForm.txtGroupTotal1.Text) + CDbl(inForm.txtGroupTotal2.Text) - CDbl(inForm.txtTotUtilised.Text)

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
        End Try

    End Function

    ''' <summary>
    ''' Saves the period selected in cmbPeriod under gCurrentYear, not the year in cmbYear. A row
    ''' lookup first decides whether to update or insert, the audit entry is written next, and the
    ''' save procedure runs only if that audit succeeds.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef inForm As Object, ByRef MonthID As String) As Boolean
        Dim sCompanyID As SqlParameter
        Dim sFiscalYear As SqlParameter
        Dim sFiscalMonth As SqlParameter
        Dim sHistoricalAdj As SqlParameter
        Dim sCurrentYearAdj As SqlParameter
        Dim sAmtForfeithted As SqlParameter
        Dim sOtherAdj As SqlParameter
        Dim sUtilised As SqlParameter
        Dim sDesc As SqlParameter
        Dim sSPNAme As String
        Dim sSQL As String, sProcessType As String = ""

        sCompanyID = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
        sFiscalYear = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
        sFiscalMonth = New SqlParameter("@FiscalMonth", SqlDbType.Int)
        sHistoricalAdj = New SqlParameter("@HistoricalAdjustment", SqlDbType.NVarChar, 20)
        sCurrentYearAdj = New SqlParameter("@CurrentYear", SqlDbType.NVarChar, 20)
        sAmtForfeithted = New SqlParameter("@AmountForfeithed", SqlDbType.NVarChar, 20)
        sOtherAdj = New SqlParameter("@OtherAdjustment", SqlDbType.NVarChar, 20)
        sUtilised = New SqlParameter("@Utilised", SqlDbType.NVarChar, 20)
        sDesc = New SqlParameter("@Description", SqlDbType.NVarChar, 100)

        ' The lookup matches company, current year and the selected period. Casting FiscalMonth to
        ' int lets a stored value compare equal to the combo's plain number.
        sSQL = "select CompanyID, FiscalYear, FiscalMonth from Trx_IndustrialAdjustmentAllowance Where CompanyID ='" & gCompanyID & "' AND FiscalYear ='" & gCurrentYear & "' AND CAST(FiscalMonth as int)='" & inForm.cmbPeriod.SelectedValue & "'"

        Dim ds As DataSet = gf_ExecuteDataset(sSQL)
        Dim dtTable As DataTable = ds.Tables(0)
        If dtTable.Rows.Count > 0 Then
            CampID = dtTable.Rows(0)("CompanyID")
            Fyear = dtTable.Rows(0)("FiscalYear")
            Fmonth = dtTable.Rows(0)("FiscalMonth")
        Else
            CampID = Nothing
            Fyear = Nothing
            Fmonth = Nothing
        End If
        dtTable = Nothing

        ' An existing row for this company, year and period selects the update procedure. When no
        ' row was found, the three fields are Nothing, the comparison fails and the insert
        ' procedure is used.
        If CampID = gCompanyID And Fyear = gCurrentYear And Fmonth = inForm.cmbPeriod.SelectedValue Then
            sSPNAme = "Finproc_Trx_IndustrialAdjustmentAllowanceUpdate"
            sProcessType = "Update"
        Else
            sSPNAme = "Finproc_Trx_IndustrialAdjustmentAllowanceInsert"
            sProcessType = "Insert"
        End If

        sCompanyID.Value = gCompanyID
        sFiscalYear.Value = gCurrentYear
        sFiscalMonth.Value = inForm.cmbPeriod.SelectedValue
        ' The amounts are taken from the text boxes, passed through IsDBNumberNull and sent as
        ' NVarChar(20) values, not as numeric types.
        sHistoricalAdj.Value = IsDBNumberNull(inForm.txtHistoricalAdj.Text)
        sCurrentYearAdj.Value = IsDBNumberNull(inForm.txtCurrentYear.Text)
        sAmtForfeithted.Value = IsDBNumberNull(inForm.txtAmt.Text)
        sOtherAdj.Value = IsDBNumberNull(inForm.txtOthers.Text)
        sUtilised.Value = IsDBNumberNull(inForm.txtUtilised.Text)
        sDesc.Value = inForm.txtRemarks.Text


        'AUDIT TRIALS HERE
        If Not gf_AuditTrialInsert(inForm.Name, "", "", "", "", "", "", "", "", "", sFiscalYear.Value, sFiscalMonth.Value, "", sProcessType, False) Then
            gf_SaveRecord = False
        Else
            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSPNAme, sCompanyID, sFiscalYear, sFiscalMonth, sHistoricalAdj, sCurrentYearAdj, sAmtForfeithted, sOtherAdj, sUtilised, sDesc, Nothing)
            gf_SaveRecord = True
        End If

    End Function

    ''' <summary>
    ''' Deletes the row for the year selected in cmbYear and the period selected in cmbPeriod. As
    ''' with saving, the audit entry must succeed before the delete procedure is called.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef inForm As Object) As Boolean

        Dim sCompanyID As New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
        Dim sFiscalYear As New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
        Dim sFiscalMonth As New SqlParameter("@FiscalMonth", SqlDbType.Int)
        Dim sSPNAme As String
        sSPNAme = "Finproc_Trx_IndustrialAdjustmentAllowanceDelete"

        sCompanyID.Value = gCompanyID
        sFiscalYear.Value = inForm.cmbYear.SelectedValue
        sFiscalMonth.Value = inForm.cmbPeriod.SelectedValue


        'AUDIT TRIALS HERE
        If Not gf_AuditTrialInsert(inForm.Name, "", "", "", "", "", "", "", "", "", sFiscalYear.Value, sFiscalMonth.Value, "", "Delete", False) Then
            gf_DeleteRecord = False
        Else
            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSPNAme, sCompanyID, sFiscalYear, sFiscalMonth)
            gf_DeleteRecord = True
        End If
    End Function

    ''' <summary>
    ''' Sets every amount box to "0" so that each CDbl addition in gf_RetrieveRecord has a number to
    ''' work with, even for boxes the procedure does not fill.
    ''' </summary>
    Private Sub InitializeValue(ByRef inForm As Object)
        inForm.txtNetAdjIncome.Text = "0"
        inForm.txtCAUtilised.Text = "0"
        inForm.txtIBAUtilised.Text = "0"
        inForm.txtTotal.Text = "0"
        inForm.txtBalBF.Text = "0"
        inForm.txtHistoricalAdj.Text = "0"
        inForm.txtCurrentYear.Text = "0"
        inForm.txtAmt.Text = "0"
        inForm.txtOthers.Text = "0"
        inForm.txtUtilised.Text = "0"
        inForm.txtBFCurrentYear.Text = "0"
        inForm.txtBFAmt.Text = "0"
        inForm.txtBFOthers.Text = "0"
        inForm.txtBFUtilised.Text = "0"
        inForm.txtTotCurrentYear.Text = "0"
        inForm.txtTotAmt.Text = "0"
        inForm.txtTotOthers.Text = "0"
        inForm.txtTotUtilised.Text = "0"
    End Sub

    ''' <summary>
    ''' Moves cmbPeriod to the period after the last one saved for the company and current year. For
    ''' example, if the maximum period is 12 and period 7 is the highest saved, it selects 8. If the
    ''' highest saved is already 12, it stays on 12.
    ''' </summary>
    Private Sub retrieveNextPeriod(ByRef inform As Object)
        Try
            Dim ds As DataSet
            Dim maxFiscalMonth As String, sMaxPeriod As String, dSelectedPeriod As String
            Dim sSQL As Object


            ' retrieveMaxPeriod("") gives the last period of the year. It is compared as text with
            ' the saved maximum to detect that the year is already complete.
            maxFiscalMonth = retrieveMaxPeriod("")


            'Get Last Record

            sSQL = "select MAX(CAST(FiscalMonth AS int)) As MaxMonth FROM Trx_IndustrialAdjustmentAllowance " & _
                   "WHERE CompanyID ='" & gCompanyID & "' AND FiscalYear ='" & gCurrentYear & "'"


            ds = gf_ExecuteDataset(sSQL)

            dSelectedPeriod = inform.cmbPeriod.SelectedValue

            With ds.Tables(0)
                If .Rows.Count > 0 Then
                    ' If no period is saved yet, MAX returns NULL and the combo keeps its current
                    ' selection.
                    If Not IsDBNull(.Rows(0)("MaxMonth")) Then
                        sMaxPeriod = .Rows(0)("MaxMonth")

                        If Not sMaxPeriod = maxFiscalMonth Then
                            ' The saved maximum is converted to an integer and incremented, so a
                            ' stored 7 becomes 8 before it is assigned as the combo's value.
                            dSelectedPeriod = CInt(sMaxPeriod) + 1
                            inform.cmbPeriod.SelectedValue = dSelectedPeriod
                        Else
                            inform.cmbPeriod.SelectedValue = sMaxPeriod
                        End If
                    End If
                End If
            End With


        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the number of saved rows for the company, current year and sMonthID: 0 when none
    ''' exist and also 0 after an error. NOLOCK reads without taking shared locks, so rows from
    ''' uncommitted transactions can be counted.
    ''' </summary>
    Public Function gf_CheckRow(ByRef inForm As Object, ByRef sMonthID As String) As Integer
        Dim sSQL As String
        Try
            gf_CheckRow = 0

            sSQL = "SELECT Description FROM Trx_IndustrialAdjustmentAllowance WITH (NOLOCK) " & _
                    "WHERE CompanyID ='" & gCompanyID & "' AND FiscalYear ='" & gCurrentYear & "' " & _
                    "AND       CAST(FiscalMonth as int)='" & sMonthID & "' "


            Dim dsDs As DataSet = gf_ExecuteDataset(sSQL)
            gf_CheckRow = dsDs.Tables(0).Rows.Count
        Catch ex As Exception
            gf_CheckRow = 0
            gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Function

    ''' <summary>
    ''' blnIsSave chooses between the save permission check and the delete permission check. Both
    ''' check the "SingleTaxIncentive" module against UserGroupId and pass the arguments in the same
    ''' order. In the delete branch the local names are swapped, but the values are the same.
    ''' UserGroupId is reassigned from the local afterwards, so a change the callee makes through a
    ''' ByRef parameter would carry back. Errors return False.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean
        Try
            Dim sModuleID, sGroupID As String

            gf_ValidateUserSecurities = True

            If blnIsSave = True Then
                sModuleID = "SingleTaxIncentive"
                sGroupID = UserGroupId
                gf_ValidateUserSecurities = gf_ValidateAllowSaveForm(sModuleID, sGroupID)
                UserGroupId = sGroupID
                Exit Function
            Else
                sGroupID = "SingleTaxIncentive"
                sModuleID = UserGroupId
                gf_ValidateUserSecurities = gf_ValidateAllowDeleteForm(sGroupID, sModuleID)
                UserGroupId = sModuleID
                Exit Function
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False
        End Try
    End Function
End Class
