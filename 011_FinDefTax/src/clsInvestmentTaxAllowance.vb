' Backs a form for investment tax allowance entries, kept per company, fiscal year and period in
' Trx_InvestmentTaxAllowance. gf_IntializeForm must run first: it fills the grid and the year and
' period combo boxes, and later calls read the selected values from those boxes. gf_RetrieveRecord
' asks a computation stored procedure for brought-forward and current-period figures through
' output parameters, writes them to the form and derives the totals. gf_SaveRecord inserts or
' updates the selected period, and gf_DeleteRecord removes it; both write an audit entry before
' the change. The form is passed as a late-bound Object, so it must expose each control name used
' here.
Imports System.Data.SqlClient

Public Class clsInvestmentTaxAllowance
    Inherits clsData

    ''' <summary>
    ''' CampID, Fyear and Fmonth hold the key of the row found by the lookup in gf_SaveRecord; each
    ''' save overwrites them, and they are cleared when no row matches.
    ''' </summary>
    Public CampID As String
    Public Fyear As String
    Public Fmonth As String

    ''' <summary>
    ''' The parameterless overrides have no statements, so each returns False; the overloads that
    ''' take the form carry the work.
    ''' </summary>
    Public Overrides Function gf_DeleteRecord() As Boolean

        'Not being used
    End Function

    Public Overrides Function gf_IntializeForm() As Boolean
        'Not being used
    End Function

    Public Overrides Function gf_RetrieveRecord() As DataSet
        'Not being used
    End Function

    Public Overrides Function gf_SaveRecord() As Boolean
        'Not being Used
    End Function

    Public Overrides Function gf_Validate() As Boolean
        'Not Being used
    End Function

    ''' <summary>
    ''' Sets the result to True without reading inForm; the result is False only if that assignment
    ''' is skipped by an exception.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef inForm As Object) As Boolean
        Try


            gf_Validate = True
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
        End Try

    End Function

    ''' <summary>
    ''' Runs three queries in turn, reusing DS_Grid: saved rows for the grid, the company's years
    ''' for cmbYear and the current year's periods for cmbPeriod. The grid and both combo boxes keep
    ''' references to their own tables, so reusing the variable does not change what they show. No
    ''' Try is present, so errors propagate to the caller.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef inForm As Object) As Boolean

        Dim DS_Grid As DataSet

        ' Rows for period 99 are left out. FiscalMonth is cast to int so the order is numeric:
        ' period 10 sorts after 9, not between 1 and 2.
        DS_Grid = clsConnection.gf_ExecuteDataset("Select * From Trx_InvestmentTaxAllowance Where CompanyID = '" & _
                                                  gCompanyID & "' AND CAST(FiscalMonth as int) <> '99' AND FiscalYear='" & _
                                                  gCurrentYear & "' ORDER BY CAST(FiscalMonth as int)")
        inForm.dgInvestmentTaxAllowance.DataSource = DS_Grid.Tables(0)
        inForm.dgInvestmentTaxAllowance.Refresh()
        ' Columns are found by name, so each name must match a column returned by Select *;
        ' otherwise the lookup gives Nothing and the property set fails.
        inForm.dgInvestmentTaxAllowance.Columns("CompanyID").Visible = False
        inForm.dgInvestmentTaxAllowance.Columns("Description").Visible = False
        inForm.dgInvestmentTaxAllowance.Columns("HistoricalAdjustment").Visible = False
        inForm.dgInvestmentTaxAllowance.Columns("OtherAdjustment").Visible = False
        inForm.dgInvestmentTaxAllowance.Columns("FiscalYear").HeaderText = "Year"
        inForm.dgInvestmentTaxAllowance.Columns("FiscalMonth").HeaderText = "Period"
        inForm.dgInvestmentTaxAllowance.Columns("CurrentYear").HeaderText = "Current ITA"
        inForm.dgInvestmentTaxAllowance.Columns("AmountForfeithed").HeaderText = "Amount Forfeithed"
        inForm.dgInvestmentTaxAllowance.Columns("Utilised").HeaderText = "ITA Utilised"
        DS_Grid.Dispose()

        ' Years come from M_Year for the company only; the selection is then set to gCurrentYear.
        DS_Grid = clsConnection.gf_ExecuteDataset("Select FiscalYear From M_Year Where CompanyID ='" & gCompanyID & "'")
        inForm.cmbYear.DropDownStyle = ComboBoxStyle.DropDownList
        inForm.cmbYear.DataSource = DS_Grid.Tables(0)
        inForm.cmbYear.DisplayMember = DS_Grid.Tables(0).Columns(0).ToString
        inForm.cmbYear.ValueMember = DS_Grid.Tables(0).Columns(0).ToString
        inForm.cmbYear.SelectedValue = gCurrentYear
        DS_Grid.Dispose()

        ' Periods are loaded for gCurrentYear, not for whatever year is later chosen in cmbYear,
        ' and are ordered numerically as in the grid query.
        DS_Grid = clsConnection.gf_ExecuteDataset("Select FiscalMonth From M_Period Where CompanyID ='" & _
                                                  gCompanyID & "' AND FiscalYear ='" & _
                                                  gCurrentYear & "'Order by CAST(FiscalMonth AS int)")
        inForm.cmbPeriod.DropDownStyle = ComboBoxStyle.DropDownList
        inForm.cmbPeriod.DataSource = DS_Grid.Tables(0)
        inForm.cmbPeriod.DisplayMember = DS_Grid.Tables(0).Columns(0).ToString
        inForm.cmbPeriod.ValueMember = DS_Grid.Tables(0).Columns(0).ToString


        ' In YEAR mode the period controls are hidden and the period is set from
        ' retrieveMaxPeriod; with the DropDownList style the box can show only items from the
        ' loaded period list.
        If gTransactionYearType = "YEAR" Then
            inForm.cmbPeriod.Visible = False
            inForm.lblPeriod.Visible = False
            inForm.cmbPeriod.Text = clsExtended.retrieveMaxPeriod("")
        Else
            inForm.cmbPeriod.Visible = True
            inForm.lblPeriod.Visible = True
        End If

    End Function

    ''' <summary>
    ''' sMonthID is ByRef: in "NextPeriod" mode it is replaced by the period that retrieveNextPeriod
    ''' selects, so the caller sees the new value. The call sends company, selected year and period,
    ''' and receives twelve Float outputs: the computed statutory amount, the balance brought
    ''' forward, five brought-forward columns and five current-period columns. Errors go to the
    ''' handler and the function returns False.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef inForm As Object, ByRef sMonthID As String, Optional ByRef sRetType As String = "") As Boolean

        Dim DS_Grid As DataSet
        Dim sProcName As String
        Dim cmCompanyID As SqlParameter
        Dim cmYear As SqlParameter
        Dim cmPeriod As SqlParameter
        Dim cmStatAmount As SqlParameter
        Dim cmBalBefCurrentIntTax As SqlParameter
        Dim cmBalBefCurrentHistorical As SqlParameter
        Dim cmBalBefCurrentCurrentYear As SqlParameter
        Dim cmBalBefCurrentOther As SqlParameter
        Dim cmBalBefCurrentAmountForfeit As SqlParameter
        Dim cmBalBefCurrentUtilised As SqlParameter
        Dim cmAdjustFAHistorical As SqlParameter
        Dim cmAdjustFACurrentYear As SqlParameter
        Dim cmAdjustFAOther As SqlParameter
        Dim cmAdjustFAAmountForfeit As SqlParameter
        Dim cmAdjustFAUtilised As SqlParameter

        Try

            cmCompanyID = New SqlClient.SqlParameter("@sCompanyID", SqlDbType.NVarChar, 20)
            cmYear = New SqlClient.SqlParameter("@sYear", SqlDbType.NVarChar, 20)
            cmPeriod = New SqlClient.SqlParameter("@sPeriod", SqlDbType.NVarChar, 20)
            cmStatAmount = New SqlClient.SqlParameter("@nComputedAmount", SqlDbType.Float)
            cmBalBefCurrentIntTax = New SqlClient.SqlParameter("@nBalanceBF ", SqlDbType.Float)
            cmBalBefCurrentHistorical = New SqlClient.SqlParameter("@cbfHistoricalAdjustment", SqlDbType.Float)
            cmBalBefCurrentCurrentYear = New SqlClient.SqlParameter("@cbfCurrentYear", SqlDbType.Float)
            cmBalBefCurrentOther = New SqlClient.SqlParameter("@cbfOtherAdjustment", SqlDbType.Float)
            cmBalBefCurrentAmountForfeit = New SqlClient.SqlParameter("@cbfAmountForfeithed", SqlDbType.Float)
            cmBalBefCurrentUtilised = New SqlClient.SqlParameter("@cbfUtilised ", SqlDbType.Float)
            cmAdjustFAHistorical = New SqlClient.SqlParameter("@HistoricalAdjustment", SqlDbType.Float)
            cmAdjustFACurrentYear = New SqlClient.SqlParameter("@CurrentYear", SqlDbType.Float)
            cmAdjustFAOther = New SqlClient.SqlParameter("@OtherAdjustment", SqlDbType.Float)
            cmAdjustFAAmountForfeit = New SqlClient.SqlParameter("@AmountForfeithed", SqlDbType.Float)
            cmAdjustFAUtilised = New SqlClient.SqlParameter("@Utilised ", SqlDbType.Float)

            ' This has to run before cmPeriod.Value is assigned, because it changes sMonthID.
            If sRetType = "NextPeriod" Then
                retrieveNextPeriod(inForm)
                sMonthID = inForm.cmbPeriod.SelectedValue
            End If

            sProcName = "Finproc_Trx_InvestmentTaxAllowance_Computation"

            cmCompanyID.Value = gCompanyID
            cmYear.Value = inForm.cmbYear.SelectedValue
            cmPeriod.Value = sMonthID
            ' Only the twelve figures are outputs; their Value is read only after the procedure
            ' has run.
            cmStatAmount.Direction = ParameterDirection.Output
            cmBalBefCurrentIntTax.Direction = ParameterDirection.Output
            cmBalBefCurrentHistorical.Direction = ParameterDirection.Output
            cmBalBefCurrentCurrentYear.Direction = ParameterDirection.Output
            cmBalBefCurrentOther.Direction = ParameterDirection.Output
            cmBalBefCurrentAmountForfeit.Direction = ParameterDirection.Output
            cmBalBefCurrentUtilised.Direction = ParameterDirection.Output
            cmAdjustFAHistorical.Direction = ParameterDirection.Output
            cmAdjustFACurrentYear.Direction = ParameterDirection.Output
            cmAdjustFAOther.Direction = ParameterDirection.Output
            cmAdjustFAAmountForfeit.Direction = ParameterDirection.Output
            cmAdjustFAUtilised.Direction = ParameterDirection.Output

            Call clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sProcName, cmCompanyID, _
                cmYear, cmPeriod, cmStatAmount, cmBalBefCurrentIntTax, cmBalBefCurrentHistorical, _
                cmBalBefCurrentCurrentYear, cmBalBefCurrentOther, cmBalBefCurrentAmountForfeit, cmBalBefCurrentUtilised, _
                cmAdjustFAHistorical, cmAdjustFACurrentYear, cmAdjustFAOther, cmAdjustFAAmountForfeit, cmAdjustFAUtilised)

            ' The combo box is set back to the period actually computed, which matters when
            ' sMonthID came from the next-period step.
            inForm.cmbPeriod.SelectedValue = sMonthID
            ' Current-period adjustment outputs go to the plain text boxes and the brought-forward
            ' outputs go to the BF boxes; the totals below are parsed back from this text.
            inForm.txtStatutory.Text = cmStatAmount.Value()
            inForm.txtBalBF.Text = cmBalBefCurrentIntTax.Value()
            inForm.txtHistoricalAdj.Text = cmAdjustFAHistorical.Value()
            inForm.txtCurrentYear.Text = cmAdjustFACurrentYear.Value()
            inForm.txtAmount.Text = cmAdjustFAAmountForfeit.Value()
            inForm.txtOther.Text = cmAdjustFAOther.Value()
            inForm.txtUtilised.Text = cmAdjustFAUtilised.Value()

            inForm.txtBFCurrentYear.Text = cmBalBefCurrentCurrentYear.Value()
            inForm.txtBFAmount.Text = cmBalBefCurrentAmountForfeit.Value()
            inForm.txtBFOther.Text = cmBalBefCurrentOther.Value()
            inForm.txtBFUtilised.Text = cmBalBefCurrentUtilised.Value()


            ' Each total is brought-forward plus current for one column. For example, BF current
            ' year 1000 plus current year 250 gives 1250.
            inForm.txtTotCurrentYear.Text = CDbl(inForm.txtBFCurrentYear.Text) + CDbl(inForm.txtCurrentYear.Text)
            inForm.txtTotAmount.Text = CDbl(inForm.txtBFAmount.Text) + CDbl(inForm.txtAmount.Text)
            inForm.txtTotOther.Text = CDbl(inForm.txtBFOther.Text) + CDbl(inForm.txtOther.Text)
            inForm.txtTotUtilised.Text = CDbl(inForm.txtBFUtilised.Text) + CDbl(inForm.txtUtilised.Text)

            ' GroupTot1 is historical adjustment plus balance brought forward. GroupTot2 is
            ' current year plus other minus forfeited. GroupTot3 is GroupTot1 plus GroupTot2 minus
            ' utilised. For example, 0 + 500 = 500; 1250 + 50 − 100 = 1200; 500 + 1200 − 300 =
            ' 1400.
            inForm.txtGroupTot1.Text = CDbl(inForm.txtHistoricalAdj.Text) + CDbl(inForm.txtBalBF.Text)
            inForm.txtGroupTot2.Text = CDbl(inForm.txtTotCurrentYear.Text) + CDbl(inForm.txtTotOther.Text) - CDbl(inForm.txtTotAmount.Text)
            inForm.txtGroupTot3.Text = CDbl(inForm.txtGroupTot1.Text) + CDbl(inForm.txtGroupTot2.Text) - CDbl(inForm.txtTotUtilised.Text)

            ' -- Remarks -- 
            Dim sSql As String

            ' This remarks lookup keys on the year selected in cmbYear and on the same period sent
            ' to the procedure.
            sSql = "SELECT Description FROM Trx_InvestmentTaxAllowance Where CompanyID ='" & gCompanyID & _
                        "' AND FiscalYear ='" & inForm.cmbYear.SelectedValue & _
                        "' AND CAST(FiscalMonth as int)='" & (sMonthID) & "' "

            DS_Grid = clsConnection.gf_ExecuteDataset(sSql)
            With DS_Grid.Tables(0)
                ' With no saved row for the period, as for one not yet entered, the remarks box is
                ' cleared.
                If .Rows.Count > 0 Then inForm.txtRemarks.Text = (.Rows(0)("Description")) Else inForm.txtRemarks.Text = ""
            End With

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Function

    ''' <summary>
    ''' A lookup on gCurrentYear and the selected period decides Update or Insert. The audit entry
    ''' is written next, then the chosen procedure runs. The function returns True once the call
    ''' returns. No Try is present, so database errors reach the caller.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef inForm As Object, ByRef MonthID As String) As Boolean

        Dim cmPeriod As SqlParameter
        Dim cmYear As SqlParameter
        Dim cmCompanyID As SqlParameter
        Dim OK As Boolean
        Dim sSQL As String
        Dim sProcName As String
        Dim DS As DataSet
        Dim cmHistorical As SqlParameter
        Dim cmCurrent As SqlParameter
        Dim cmAmount As SqlParameter
        Dim cmOther As SqlParameter
        Dim cmUtilised As SqlParameter
        Dim cmDesc As SqlParameter
        Dim sMode As String = ""
        ' The lookup casts FiscalMonth to int, so a match does not depend on how the month text is
        ' stored.
        sSQL = "select CompanyID, FiscalYear, FiscalMonth from Trx_InvestmentTaxAllowance Where CompanyID ='" & _
                gCompanyID & "' AND FiscalYear ='" & _
                gCurrentYear & "' AND CAST(FiscalMonth as int)='" & _
                (inForm.cmbPeriod.SelectedValue) & "'"
        DS = clsConnection.gf_ExecuteDataset(sSQL)
        With DS.Tables(0)
            If .Rows.Count > 0 Then
                CampID = .Rows(0)("CompanyID")
                Fyear = .Rows(0)("FiscalYear")
                Fmonth = .Rows(0)("FiscalMonth")
            Else
                CampID = ""
                Fyear = ""
                Fmonth = ""
        End If
        End With

        ' OK is True when the lookup returned a row whose keys equal the current company, year and
        ' selected period. A True value selects the Update procedure; otherwise the Insert
        ' procedure is used.
        OK = (CampID = gCompanyID And Fyear = gCurrentYear And Fmonth = inForm.cmbPeriod.SelectedValue)

        If OK Then
            sProcName = "Finproc_Trx_InvestmentTaxAllowanceUpdate"
            sMode = "Update"
        Else
            sProcName = "Finproc_Trx_InvestmentTaxAllowanceInsert"
            sMode = "Insert"
        End If

        cmCompanyID = New SqlClient.SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
        cmYear = New SqlClient.SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
        cmPeriod = New SqlClient.SqlParameter("@FiscalMonth", SqlDbType.Int)
        ' The five amounts are sent as text of up to 20 characters after passing through
        ' IsDBNumberNull; the remarks are sent as text of up to 100 characters.
        cmHistorical = New SqlClient.SqlParameter("@HistoricalAdjustment", SqlDbType.NVarChar, 20)
        cmCurrent = New SqlClient.SqlParameter("@CurrentYear", SqlDbType.NVarChar, 20)
        cmAmount = New SqlClient.SqlParameter("@AmountForfeithed", SqlDbType.NVarChar, 20)
        cmOther = New SqlClient.SqlParameter("@OtherAdjustment", SqlDbType.NVarChar, 20)
        cmUtilised = New SqlClient.SqlParameter("@Utilised", SqlDbType.NVarChar, 20)
        cmDesc = New SqlClient.SqlParameter("@Description", SqlDbType.NVarChar, 100)

        cmCompanyID.Value = gCompanyID
        cmYear.Value = gCurrentYear
        cmPeriod.Value = inForm.cmbPeriod.SelectedValue
        cmHistorical.Value = IsDBNumberNull(inForm.txtHistoricalAdj.Text)
        cmCurrent.Value = IsDBNumberNull(inForm.txtCurrentYear.Text)
        cmAmount.Value = IsDBNumberNull(inForm.txtAmount.Text)
        cmOther.Value = IsDBNumberNull(inForm.txtOther.Text)
        cmUtilised.Value = IsDBNumberNull(inForm.txtUtilised.Text)
        cmDesc.Value = inForm.txtRemarks.Text

        ' The audit entry records the form name, year, period and mode. A False result returns
        ' before the stored procedure is called, so the table is not changed without a matching
        ' audit entry.
        If Not clsExtended.gf_AuditTrialInsert(inForm.Name, "", "", "", "", "", "", "", "", "", cmYear.Value, cmPeriod.Value, "", sMode, False) Then Return False

        Call clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sProcName, cmCompanyID, cmYear, cmPeriod, cmHistorical, cmCurrent, cmAmount, cmOther, cmUtilised, cmDesc, Nothing)
        Return True

    End Function

    ''' <summary>
    ''' Deletes the row for the year selected in cmbYear and the selected period, after the same
    ''' audit step as saving, and returns True once the procedure call returns. No Try is present
    ''' here either.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef inForm As Object) As Boolean
        Dim cmPeriod As SqlParameter
        Dim cmCompanyID As SqlParameter
        Dim cmYear As SqlParameter
        Dim sProcName As String

        cmCompanyID = New SqlClient.SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
        cmYear = New SqlClient.SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
        cmPeriod = New SqlClient.SqlParameter("@FiscalMonth", SqlDbType.Int)

        sProcName = "Finproc_Trx_InvestmentTaxAllowanceDelete"

        cmCompanyID.Value = gCompanyID
        cmYear.Value = inForm.cmbYear.SelectedValue
        cmPeriod.Value = inForm.cmbPeriod.SelectedValue

        If Not clsExtended.gf_AuditTrialInsert(inForm.Name, "", "", "", "", "", "", "", "", "", cmYear.Value, cmPeriod.Value, "", "Delete", False) Then Return False

        Call clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sProcName, cmCompanyID, cmYear, cmPeriod)
        Return True

    End Function

    ''' <summary>
    ''' Moves cmbPeriod to the period after the highest one saved for gCurrentYear, unless that
    ''' saved period already equals the value from retrieveMaxPeriod. For example, with periods
    ''' saved up to 4 and a maximum of 12, period 5 is selected; with 12 saved, 12 stays selected.
    ''' </summary>
    Private Sub retrieveNextPeriod(ByRef inform As Object)
        Dim DT As DataTable
        Dim sNextPeriod As String

        Dim sSql As Object
        Dim sCurrentPeriod As String
        Dim sMaxPeriod As String
        Dim DS_TAB As DataSet

        Try
            sCurrentPeriod = clsExtended.retrieveMaxPeriod("")

            sSql = "select MAX(CAST(FiscalMonth AS int)) As MaxMonth FROM Trx_InvestmentTaxAllowance " & _
            "WHERE CompanyID ='" & gCompanyID & "' AND FiscalYear ='" & gCurrentYear & "'"

            DS_TAB = clsConnection.gf_ExecuteDataset(sSql)

            sNextPeriod = inform.cmbPeriod.SelectedValue
            DT = DS_TAB.Tables(0)
            ' MAX returns one row even when nothing is saved, with a null value; in that case the
            ' current selection is left as it is.
            If DT.Rows.Count > 0 Then
                If (Not IsDBNull(DT.Rows(0).Item("MaxMonth"))) Then
                    sMaxPeriod = DT.Rows(0).Item("MaxMonth")
                    ' The comparison is between strings, so it matches only when both sides have
                    ' the same text form of the period.
                    If sMaxPeriod <> sCurrentPeriod Then
                        sNextPeriod = CInt(sMaxPeriod) + 1
                        inform.cmbPeriod.SelectedValue = sNextPeriod
                    Else
                        inform.cmbPeriod.SelectedValue = sMaxPeriod
                    End If
                End If
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Returns how many rows exist for gCurrentYear and the given period. It returns 0 on error as
    ''' well, so callers cannot tell a failed query from a missing row.
    ''' </summary>
    Public Function gf_CheckRow(ByRef inForm As Object, ByRef sMonthID As String) As Integer
        Dim sSql As String
        Dim DS As DataSet

        Try

            gf_CheckRow = 0

            ' NOLOCK lets the count read without waiting on locks, so it may include rows that
            ' have not been committed yet.
            sSql = "SELECT * FROM Trx_InvestmentTaxAllowance WITH (NOLOCK) WHERE CompanyID ='" & _
                                    gCompanyID & "' AND FiscalYear ='" & _
                                    gCurrentYear & "' AND       CAST(FiscalMonth as int)='" & _
                                    (sMonthID) & "'"

            DS = clsConnection.gf_ExecuteDataset(sSql)
            gf_CheckRow = DS.Tables(0).Rows.Count()
        Catch ex As Exception
            gf_CheckRow = 0
            gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Function


    ''' <summary>
    ''' Checks the save permission when blnIsSave is True and the delete permission otherwise, both
    ''' under the "SingleTaxIncentive" form key and the global UserGroupId. An exception denies
    ''' access by returning False.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean

        Try

            gf_ValidateUserSecurities = True

            If blnIsSave Then
                gf_ValidateUserSecurities = clsData.gf_ValidateAllowSaveForm("SingleTaxIncentive", UserGroupId)
            Else
                gf_ValidateUserSecurities = clsData.gf_ValidateAllowDeleteForm("SingleTaxIncentive", UserGroupId)
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False
        End Try
    End Function
End Class
