Imports System.Data.SqlClient

''' <summary>
''' Holds the data logic behind the deductible investment tax allowance screen. Each method is
''' handed the form as a late-bound Object and reads or writes its controls directly. Records are
''' keyed by company, fiscal year and fiscal month.
''' </summary>
Public Class clsInvestmentTaxAllowanceDeductible
    Inherits clsData


    ''' <summary>
    ''' Set by gf_SaveRecord from the row found for the current year and the selected period, or set
    ''' to empty strings when no row exists. Their match against the current key decides whether the
    ''' record is updated or inserted.
    ''' </summary>
    Public CampID, Fyear, Fmonth As String

    ''' <summary>
    ''' The parameterless overrides have empty bodies, so they return False, or Nothing in the case
    ''' of gf_RetrieveRecord. The real work is done by the overloads that take the form.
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
    ''' Returns True whatever the form holds, because no field is checked here. False would come
    ''' back only if the handler ran.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef inForm As Object) As Boolean
        Try
            gf_Validate = True
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Function

    ''' <summary>
    ''' Fills the screen in three steps: the grid of saved periods, the year list, and then the
    ''' period list for the current year. The period list is built last because the year-type switch
    ''' at the end writes into it.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef inForm As Object) As Boolean
        Dim sesql As String
        Dim ds As DataSet

        ' Casting FiscalMonth to int sorts periods numerically, so 10 comes after 9 rather than
        ' after 1. Rows with month 99 are left out of the grid.
        sesql = "Select * From Trx_InvestmentTaxAllowance_Deductible Where CompanyID = '" & gCompanyID & _
               "' AND CAST(FiscalMonth as int) <> '99'" & _
               " AND FiscalYear='" & gCurrentYear & "'" & _
               " ORDER BY CAST(FiscalMonth as int)"

        ds = gf_ExecuteDataset(sesql)

        ' The grid binds straight to the query's table, so the hidden and renamed columns below
        ' must match the table's column names exactly. A missing name throws.
        inForm.dgInvestmentTaxAllowance.DataSource = ds.Tables(0)
        inForm.dgInvestmentTaxAllowance.Refresh()

        inForm.dgInvestmentTaxAllowance.Columns("CompanyID").Visible = False
        inForm.dgInvestmentTaxAllowance.Columns("Description").Visible = False
        inForm.dgInvestmentTaxAllowance.Columns("HistoricalAdjustment").Visible = False
        inForm.dgInvestmentTaxAllowance.Columns("OtherAdjustment").Visible = False
        inForm.dgInvestmentTaxAllowance.Columns("FiscalYear").HeaderText = "Year"
        inForm.dgInvestmentTaxAllowance.Columns("FiscalMonth").HeaderText = "Period"
        inForm.dgInvestmentTaxAllowance.Columns("CurrentYear").HeaderText = "Current ITA"
        inForm.dgInvestmentTaxAllowance.Columns("AmountForfeithed").HeaderText = "Amount Forfeithed"
        inForm.dgInvestmentTaxAllowance.Columns("Utilised").HeaderText = "ITA Utilised"
        ds.Dispose()


        ' Only years listed in M_Year for the company can be picked, since DropDownList stops free
        ' typing. gCurrentYear is then preselected.
        ds = gf_ExecuteDataset("Select FiscalYear From M_Year Where CompanyID ='" & gCompanyID & "'")
        inForm.cmbYear.DropDownStyle = ComboBoxStyle.DropDownList
        inForm.cmbYear.DataSource = ds.Tables(0)
        inForm.cmbYear.DisplayMember = ds.Tables(0).Columns(0).ToString
        inForm.cmbYear.ValueMember = ds.Tables(0).Columns(0).ToString
        inForm.cmbYear.SelectedValue = gCurrentYear
        ds.Dispose()


        'Retrieve Fiscal period from M_Period table for selected company and selected year.

        sesql = "Select FiscalMonth From M_Period Where CompanyID ='" & gCompanyID & "' AND FiscalYear ='" & gCurrentYear & "'Order by CAST(FiscalMonth AS int)"
        ' Periods come from gCurrentYear, not from whatever year is later picked in the year
        ' combo. Each period is listed in numeric order.
        ds = gf_ExecuteDataset(sesql)

        inForm.cmbPeriod.DropDownStyle = ComboBoxStyle.DropDownList
        inForm.cmbPeriod.DataSource = ds.Tables(0)
        inForm.cmbPeriod.DisplayMember = ds.Tables(0).Columns(0).ToString
        inForm.cmbPeriod.ValueMember = ds.Tables(0).Columns(0).ToString

        ' For a "YEAR" transaction type the period selector is hidden. Its Text is set to the
        ' value returned by retrieveMaxPeriod(""), so later save, retrieve and delete calls all
        ' act on that one period.
        If gTransactionYearType = "YEAR" Then
            inForm.cmbPeriod.Visible = False
            inForm.lblPeriod.Visible = False
            inForm.cmbPeriod.Text = retrieveMaxPeriod("")
        Else
            inForm.cmbPeriod.Visible = True
            inForm.lblPeriod.Visible = True
        End If

    End Function

    ''' <summary>
    ''' Loads one period onto the form. It may first move to the next period, then runs the
    ''' computation procedure, shows its figures, works out the totals and loads the remarks.
    ''' Because sMonthID is ByRef, a "NextPeriod" call hands the chosen period back to the caller.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef inForm As Object, ByRef sMonthID As String, Optional ByRef sRetType As String = "") As Boolean
        Dim ds As DataSet

        Dim _param1, _param2, _param3, _param4, _param5, _param6, _param7, _param8, _param9, _param10, _param11, _param12, _param16, _param13, _param14, _param15 As SqlClient.SqlParameter
        Dim pvSPName As String
        Dim sSQL As String

        Try

            ' Three text inputs (company, year, period) are followed by twelve Float parameters
            ' that are all set as outputs below. The procedure fills these outputs with the
            ' current-period and brought-forward figures.
            _param1 = New SqlClient.SqlParameter("@sCompanyID", SqlDbType.NVarChar, 20)
            _param12 = New SqlClient.SqlParameter("@sYear", SqlDbType.NVarChar, 20)
            _param11 = New SqlClient.SqlParameter("@sPeriod", SqlDbType.NVarChar, 20)
            _param9 = New SqlClient.SqlParameter("@nComputedAmount", SqlDbType.Float)
            _param2 = New SqlClient.SqlParameter("@nBalanceBF ", SqlDbType.Float)
            _param4 = New SqlClient.SqlParameter("@cbfHistoricalAdjustment", SqlDbType.Float)
            _param3 = New SqlClient.SqlParameter("@cbfCurrentYear", SqlDbType.Float)
            _param5 = New SqlClient.SqlParameter("@cbfOtherAdjustment", SqlDbType.Float)
            _param13 = New SqlClient.SqlParameter("@cbfAmountForfeithed", SqlDbType.Float)
            _param7 = New SqlClient.SqlParameter("@cbfUtilised ", SqlDbType.Float)
            _param8 = New SqlClient.SqlParameter("@HistoricalAdjustment", SqlDbType.Float)
            _param10 = New SqlClient.SqlParameter("@CurrentYear", SqlDbType.Float)
            _param6 = New SqlClient.SqlParameter("@OtherAdjustment", SqlDbType.Float)
            _param14 = New SqlClient.SqlParameter("@AmountForfeithed", SqlDbType.Float)
            _param16 = New SqlClient.SqlParameter("@Utilised ", SqlDbType.Float)

            ' retrieveNextPeriod changes the period combo's selection first. sMonthID is then
            ' taken from the combo, so the computation runs for the new period.
            If sRetType = "NextPeriod" Then
                retrieveNextPeriod(inForm)
                sMonthID = IsDBStrNull(inForm.cmbPeriod.SelectedValue)
            End If


            pvSPName = "Finproc_Trx_InvestmentTaxAllowance_Deductible_Computation"
            _param1.Value = gCompanyID
            _param12.Value = inForm.cmbYear.SelectedValue
            _param11.Value = sMonthID
            _param9.Direction = ParameterDirection.Output
            _param2.Direction = ParameterDirection.Output
            _param4.Direction = ParameterDirection.Output
            _param3.Direction = ParameterDirection.Output
            _param5.Direction = ParameterDirection.Output
            _param13.Direction = ParameterDirection.Output
            _param7.Direction = ParameterDirection.Output
            _param8.Direction = ParameterDirection.Output
            _param10.Direction = ParameterDirection.Output
            _param6.Direction = ParameterDirection.Output
            _param14.Direction = ParameterDirection.Output
            _param16.Direction = ParameterDirection.Output

            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, pvSPName, _param1, _param12, _param11, _param9, _param2, _param4, _param3, _param5, _param13, _param7, _param8, _param10, _param6, _param14, _param16)

            ' Reselects the period so the combo agrees with sMonthID, even when the caller passed
            ' a period other than the one shown.
            inForm.cmbPeriod.SelectedValue = sMonthID


            ' Outputs without the cbf prefix fill the current-period boxes. The cbf outputs fill
            ' the brought-forward (BF) boxes further down.
            inForm.txtStatutory.Text = _param9.Value
            inForm.txtBalBF.Text = _param2.Value
            inForm.txtHistoricalAdj.Text = _param8.Value
            inForm.txtCurrentYear.Text = _param10.Value
            inForm.txtAmount.Text = _param14.Value
            inForm.txtOther.Text = _param6.Value
            inForm.txtUtilised.Text = _param16.Value

            inForm.txtBFCurrentYear.Text = _param3.Value
            inForm.txtBFAmount.Text = _param13.Value
            inForm.txtBFOther.Text = _param5.Value
            inForm.txtBFUtilised.Text = _param7.Value

            ' Each total is the brought-forward figure plus the current-period figure. For
            ' example, a BF current ITA of 1000 plus 250 gives 1250. CDbl throws on text that is
            ' not numeric, which sends control to the handler.
            inForm.txtTotCurrentYear.Text = CDbl(inForm.txtBFCurrentYear.Text) + CDbl(inForm.txtCurrentYear.Text)
            inForm.txtTotAmount.Text = CDbl(inForm.txtBFAmount.Text) + CDbl(inForm.txtAmount.Text)
            inForm.txtTotOther.Text = CDbl(inForm.txtBFOther.Text) + CDbl(inForm.txtOther.Text)
            inForm.txtTotUtilised.Text = CDbl(inForm.txtBFUtilised.Text) + CDbl(inForm.txtUtilised.Text)

            ' These must run in this order, because each group total reads boxes filled just
            ' above. For example, historical 100 plus balance 500 gives Tot1 = 600. Current 1250
            ' plus other 50 minus forfeited 200 gives Tot2 = 1100. Tot1 plus Tot2 minus utilised
            ' 300 gives Tot3 = 1400.
            inForm.txtGroupTot1.Text = CDbl(inForm.txtHistoricalAdj.Text) + CDbl(inForm.txtBalBF.Text)
            inForm.txtGroupTot2.Text = CDbl(inForm.txtTotCurrentYear.Text) + CDbl(inForm.txtTotOther.Text) - CDbl(inForm.txtTotAmount.Text)
            inForm.txtGroupTot3.Text = CDbl(inForm.txtGroupTot1.Text) + CDbl(inForm.txtGroupTot2.Text) - CDbl(inForm.txtTotUtilised.Text)


            ' Remarks are read from the saved row rather than from the procedure. The box is
            ' blanked when no row exists for the period, so text from a previous period does not
            ' remain.
            sSQL = "SELECT Description FROM Trx_InvestmentTaxAllowance_Deductible WITH (NOLOCK) WHERE CompanyID ='" & gCompanyID & "'" & _
                   " AND FiscalYear ='" & inForm.cmbYear.SelectedValue & "'" & _
                   " AND       CAST(FiscalMonth as int)='" & sMonthID & "'"

            ds = gf_ExecuteDataset(sSQL)

            With ds.Tables(0)
                If .Rows.Count > 0 Then
                    inForm.txtRemarks.Text = CStr(.Rows(0)("Description"))
                Else
                    inForm.txtRemarks.Text = ""
                End If
            End With

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
        End Try


    End Function

    ''' <summary>
    ''' Saves the selected period using an update-or-insert choice. It looks up an existing row for
    ''' gCurrentYear and the selected period, then calls either the update or the insert procedure
    ''' with the form's amounts.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef inForm As Object, ByRef MonthID As String) As Boolean

        Dim ds As DataSet

        Dim _param1, _param4, _param2, _param3, _param6, _param5, _param7, _param8, _param9, _param10 As SqlClient.SqlParameter
        Dim pvSPName As String
        Dim strErrMsg As String = ""
        Dim sSQL As String
        ' The lookup key uses gCurrentYear and the period combo, not the year combo. It therefore
        ' always targets the current year.
        sSQL = "select CompanyID, FiscalYear, FiscalMonth from Trx_InvestmentTaxAllowance_Deductible Where CompanyID ='" & gCompanyID & "' AND FiscalYear ='" & gCurrentYear & "' AND CAST(FiscalMonth as int)='" & inForm.cmbPeriod.SelectedValue & "'"
        ds = gf_ExecuteDataset(sSQL)

        With ds.Tables(0)
            If .Rows.Count > 0 Then
                CampID = CStr(.Rows(0)("CompanyID"))
                Fyear = CStr(.Rows(0)("FiscalYear"))
                Fmonth = CStr(.Rows(0)("FiscalMonth"))
            Else
                CampID = ""
                Fyear = ""
                Fmonth = ""
            End If
        End With

        ' Update is chosen only when all three stored key parts equal the current key. When no row
        ' is found the fields are empty and the comparison fails, so insert is chosen.
        If CampID = gCompanyID And Fyear = gCurrentYear And Fmonth = inForm.cmbPeriod.SelectedValue Then
            pvSPName = "Finproc_Trx_InvestmentTaxAllowance_DeductibleUpdate"
            strErrMsg = "Update"
        Else

            pvSPName = "Finproc_Trx_InvestmentTaxAllowance_DeductibleInsert"
            strErrMsg = "Insert"
        End If

        _param1 = New SqlClient.SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
        _param5 = New SqlClient.SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
        _param4 = New SqlClient.SqlParameter("@FiscalMonth", SqlDbType.Int)

        ' The amounts are sent as NVarChar(20) text after passing through IsDBNumberNull. The
        ' remarks go into a 100-character Description.
        _param10 = New SqlClient.SqlParameter("@HistoricalAdjustment", SqlDbType.NVarChar, 20)
        _param7 = New SqlClient.SqlParameter("@CurrentYear", SqlDbType.NVarChar, 20)
        _param2 = New SqlClient.SqlParameter("@AmountForfeithed", SqlDbType.NVarChar, 20)
        _param8 = New SqlClient.SqlParameter("@OtherAdjustment", SqlDbType.NVarChar, 20)
        _param9 = New SqlClient.SqlParameter("@Utilised", SqlDbType.NVarChar, 20)
        _param6 = New SqlClient.SqlParameter("@Description", SqlDbType.NVarChar, 100)

        _param1.Value = gCompanyID
        _param5.Value = gCurrentYear
        _param4.Value = inForm.cmbPeriod.SelectedValue

        _param10.Value = IsDBNumberNull(inForm.txtHistoricalAdj.Text)
        _param7.Value = IsDBNumberNull(inForm.txtCurrentYear.Text)
        _param2.Value = IsDBNumberNull(inForm.txtAmount.Text)
        _param8.Value = IsDBNumberNull(inForm.txtOther.Text)
        _param9.Value = IsDBNumberNull(inForm.txtUtilised.Text)
        _param6.Value = inForm.txtRemarks.Text

        ' The audit entry is written before the procedure runs. If the audit insert fails the
        ' method returns False and nothing is saved. strErrMsg records the action as "Update" or
        ' "Insert".
        If Not gf_AuditTrialInsert(inForm.Name, "", "", "", "", "", "", "", "", "", _param5.Value, _param4.Value, "", strErrMsg, False) Then Return False
        gf_ExecuteStoredProcedure(CommandType.StoredProcedure, pvSPName, _param1, _param5, _param4, _param10, _param7, _param2, _param8, _param9, _param6, _param3)
        ' This method has no Try block, so an exception thrown out of the calls above reaches the
        ' caller instead of returning False.
        gf_SaveRecord = True

    End Function

    ''' <summary>
    ''' Deletes the period picked on screen. Unlike save, the year comes from the year combo rather
    ''' than gCurrentYear. As with save, a failed audit insert stops the delete and returns False.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef inForm As Object) As Boolean

        Dim _param1, _param2, _param3 As SqlClient.SqlParameter
        Dim pvSPName As String
        _param1 = New SqlClient.SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
        _param2 = New SqlClient.SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
        _param3 = New SqlClient.SqlParameter("@FiscalMonth", SqlDbType.Int)
        pvSPName = "Finproc_Trx_InvestmentTaxAllowance_DeductibleDelete"
        _param1.Value = gCompanyID
        _param2.Value = inForm.cmbYear.SelectedValue
        _param3.Value = inForm.cmbPeriod.SelectedValue

        If Not gf_AuditTrialInsert(inForm.Name, "", "", "", "", "", "", "", "", "", _param2.Value, _param3.Value, "", "Delete", False) Then Return False
        gf_ExecuteStoredProcedure(CommandType.StoredProcedure, pvSPName, _param1, _param2, _param3)
        gf_DeleteRecord = True

    End Function

    ''' <summary>
    ''' Moves the period combo to the period after the highest one saved for gCurrentYear. For
    ''' example, with periods up to 3 saved and 12 from retrieveMaxPeriod(""), it selects 4. When
    ''' the highest saved period equals that value, it stays on it.
    ''' </summary>
    Private Sub retrieveNextPeriod(ByRef inform As Object)
        Dim RSTemp As DataSet
        Dim MaxPeriod, CurrentPeriod, NewPeriod As String
        Dim sesql As String

        Try
            CurrentPeriod = retrieveMaxPeriod("")

            ' MAX returns NULL when the year has no saved rows. The IsDBNull check below then
            ' leaves the combo's selection unchanged.
            sesql = "SELECT MAX(CAST(FiscalMonth AS int)) As MaxMonth FROM Trx_InvestmentTaxAllowance_Deductible WITH (NOLOCK) WHERE CompanyID ='" & gCompanyID & "'" & _
                    " AND FiscalYear ='" & gCurrentYear & "'"

            RSTemp = gf_ExecuteDataset(sesql)

            NewPeriod = inform.cmbPeriod.SelectedValue

            With RSTemp.Tables(0)
                If .Rows.Count > 0 Then
                    If Not IsDBNull(.Rows(0)("MaxMonth")) Then
                        MaxPeriod = .Rows(0)("MaxMonth")
                        ' This is a string comparison, so the values match only when their text is
                        ' identical.
                        If Not MaxPeriod = CurrentPeriod Then
                            NewPeriod = CStr(CInt(MaxPeriod) + 1)
                            inform.cmbPeriod.SelectedValue = NewPeriod
                        Else
                            inform.cmbPeriod.SelectedValue = MaxPeriod
                        End If
                    End If
                End If
            End With

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Sub

    ''' <summary>
    ''' Returns how many saved rows exist for the given period in gCurrentYear. Zero means none
    ''' exist, and zero is also returned when the query fails.
    ''' </summary>
    Public Function gf_CheckRow(ByRef inForm As Object, ByRef sMonthID As String) As Integer
        Dim ds As DataSet
        Dim sesql As String
        Dim RecCount As Integer

        Try
            RecCount = 0

            sesql = "SELECT * FROM Trx_InvestmentTaxAllowance_Deductible WITH (NOLOCK) WHERE CompanyID ='" & gCompanyID & "'" & _
                  " AND FiscalYear ='" & gCurrentYear & "'" & _
                  " AND       CAST(FiscalMonth as int)='" & sMonthID & "' "

            ds = gf_ExecuteDataset(sesql)

            RecCount = ds.Tables(0).Rows.Count

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            RecCount = 0
        End Try
        Return RecCount
    End Function

    ''' <summary>
    ''' Checks the save right when blnIsSave is True and the delete right otherwise. Both use the
    ''' "SingleTaxIncentive" form key and the user's group. Any exception returns False.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean
        Try
            gf_ValidateUserSecurities = True
            If blnIsSave = True Then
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
