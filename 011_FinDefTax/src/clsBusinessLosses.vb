' Keeps one company's business-loss figures per fiscal year and period in Trx_GeneralValue and
' moves them between the database and a form whose controls are reached by name at run time. Each
' period has two rows: code 'BUSINESSLOSSESS' holds the historical adjustment and code
' 'BUSSINESSFORFEITED' holds the forfeited amount. gf_IntializeForm fills the grid and the year
' and period lists, and gf_RetrieveRecord loads both rows for a year and period, then adds
' computed balances from a stored procedure. gf_Validate checks the forfeited amount,
' gf_SaveRecord writes both rows as inserts or updates, and gf_DeleteRecord removes both. Company,
' current year and year type come from shared globals, not from the form.
Option Explicit On 

Imports System.Data.Sqlclient
Public Class clsBusinessLosses
    Inherits FinDefTax.clsData

    Public Overrides Function gf_DeleteRecord() As Boolean

    End Function

    Public Overrides Function gf_IntializeForm() As Boolean

    End Function

    Public Overrides Function gf_RetrieveRecord() As System.Data.DataSet

    End Function

    Public Overrides Function gf_SaveRecord() As Boolean

    End Function

    Public Overrides Function gf_Validate() As Boolean

    End Function

    ''' <summary>
    ''' Fills the grid with one row per period of the current year (period 99 left out), with that
    ''' period's forfeited amount beside its adjustment, then binds the period and year drop-downs.
    ''' The grid always shows gCurrentYear, whatever year the combo later shows.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef inForm As Object) As Boolean
        Try
            Dim dsData As System.Data.DataSet
            ' The correlated subquery must find at most one forfeited row per month, or SQL Server
            ' raises an error and the catch block handles it. A month with no forfeited row shows
            ' a null in that column. The column header renames below depend on these column names
            ' and the BusinessForfeited alias.
            dsData = gf_ExecuteDataSet("Select FiscalYear, FiscalMonth, Amount, " & _
                                        "(SELECT Amount From Trx_GeneralValue AS B WHERE B.Code='BUSSINESSFORFEITED' AND CAST(B.FiscalMonth as int) <> '99' AND B.FiscalMonth=A.FiscalMonth " & _
                                        "AND B.FiscalYear='" & lf_QuoteSql(gCurrentYear) & "' AND B.CompanyId='" & lf_QuoteSql(gCompanyID) & "') As BusinessForfeited " & _
                                        "From Trx_GeneralValue AS A " & _
                                        "Where A.CompanyID ='" & lf_QuoteSql(gCompanyID) & "' AND A.Code = 'BUSINESSLOSSESS' " & _
                                        "AND CAST(A.FiscalMonth as int)<> '99' AND A.FiscalYear='" & lf_QuoteSql(gCurrentYear) & "' " & _
                                        "ORDER BY CAST(A.FiscalMonth as int)")

            With inForm
                .dgBusinessLosses.DataSource = dsData.Tables(0)
                .dgBusinessLosses.Refresh()
                .dgBusinessLosses.Columns("FiscalYear").HeaderText = "Year"
                .dgBusinessLosses.Columns("FiscalMonth").HeaderText = "Period"
                .dgBusinessLosses.Columns("BusinessForfeited").HeaderText = "Business Losses Forfeited"
                .dgBusinessLosses.Columns("Amount").HeaderText = "Historical Adjustment"
            End With
            dsData.Dispose()

            ' Periods are sorted by their numeric value, so "10" comes after "9" and not after
            ' "1".
            dsData = gf_ExecuteDataset("Select FiscalMonth From M_Period Where CompanyID ='" & lf_QuoteSql(gCompanyID) & "' AND FiscalYear ='" & lf_QuoteSql(gCurrentYear) & "'Order by CAST(FiscalMonth AS int)")
            inForm.cmbPeriod.DropDownStyle = ComboBoxStyle.DropDownList
            inForm.cmbPeriod.DataSource = dsData.Tables(0)
            inForm.cmbPeriod.DisplayMember = dsData.Tables(0).Columns(0).ToString
            inForm.cmbPeriod.ValueMember = dsData.Tables(0).Columns(0).ToString
            'kalau YEAR dont show period
            If gTransactionYearType = "YEAR" Then
                inForm.cmbPeriod.Visible = False
                inForm.lblPeriod.Visible = False
                inForm.cmbPeriod.Text = clsExtended.retrieveMaxPeriod("")
            Else
                inForm.cmbPeriod.Visible = True
                inForm.lblPeriod.Visible = True
            End If
            dsData.Dispose()

            dsData = gf_ExecuteDataset("Select FiscalYear From M_Year Where CompanyID ='" & lf_QuoteSql(gCompanyID) & "'")
            inForm.cmbYear.DropDownStyle = ComboBoxStyle.DropDownList
            inForm.cmbYear.DataSource = dsData.Tables(0)
            inForm.cmbYear.DisplayMember = dsData.Tables(0).Columns(0).ToString
            inForm.cmbYear.ValueMember = dsData.Tables(0).Columns(0).ToString
            ' Set after the data source is bound, so the current year is selected among the loaded
            ' items.
            inForm.cmbYear.SelectedValue = gCurrentYear

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)

        End Try
    End Function
    ''' <summary>
    ''' Deletes both rows for the given year and period. The audit row is written first; if that
    ''' fails, the method returns False and nothing is deleted. The same parameter objects are
    ''' reused for the second call, with only the code changed.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef sYear As String, ByRef sPeriod As String, ByRef sFormName As String) As Boolean
        Dim pCompanyID, pFiscalYear As SqlParameter
        Dim pFiscalMonth, pCode As SqlParameter
        Dim sSPName As String
        Try
            pCompanyID = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            pFiscalYear = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            pFiscalMonth = New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            pCode = New SqlParameter("@Code", SqlDbType.NVarChar, 20)
            sSPName = "Finproc_Trx_GeneralValueDelete"
            pCompanyID.Value = gCompanyID
            pFiscalYear.Value = sYear
            pFiscalMonth.Value = sPeriod
            pCode.Value = "BUSINESSLOSSESS"

            ' The audit entry records only the form name, year, period and the action "Delete".
            If clsExtended.gf_AuditTrialInsert(sFormName, "", "", "", "", "", "", "", "", "", pFiscalYear.Value, pFiscalMonth.Value, "", "Delete", False) = False Then
                gf_DeleteRecord = False
                Exit Function
            End If
            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSPName, pCompanyID, pFiscalYear, pFiscalMonth, pCode)


            sSPName = "Finproc_Trx_GeneralValueDelete"
            pCompanyID.Value = gCompanyID
            pFiscalYear.Value = sYear
            pFiscalMonth.Value = sPeriod
            pCode.Value = "BUSSINESSFORFEITED"
            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSPName, pCompanyID, pFiscalYear, pFiscalMonth, pCode)
            gf_DeleteRecord = True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function
    ''' <summary>
    ''' Writes the adjustment and forfeited rows for sYear and the selected period. Each row is
    ''' checked separately and sent to the Update or Insert procedure, so a period that has only the
    ''' adjustment row gets an update and an insert. It returns True only after both calls.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef inForm As Object, ByRef sYear As String) As Boolean
        Try
            Dim sAction As String = ""
            Dim pCompanyID, pFiscalYear, pFiscalMonth, pCode, pDescription As SqlParameter
            Dim pAmount As SqlParameter

            Dim sSPName As String
            Dim dsData As DataSet

            pCompanyID = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            pFiscalYear = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            pFiscalMonth = New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            pCode = New SqlParameter("@Code", SqlDbType.NVarChar, 20)
            pDescription = New SqlParameter("@Description", SqlDbType.NVarChar, 100)
            pAmount = New SqlParameter("@Amount", SqlDbType.Float)

            ' FiscalMonth is cast to int and compared with the quoted period, so SQL Server
            ' converts the text. Stored "03" and a selected "3" therefore match the same row.
            dsData = gf_ExecuteDataset("Select Amount From Trx_GeneralValue Where CompanyID ='" & lf_QuoteSql(gCompanyID) & _
                                       "' AND FiscalYear = '" & lf_QuoteSql(sYear) & "' AND CAST(FiscalMonth as int)= '" & _
                                       lf_QuoteSql(inForm.cmbPeriod.SelectedValue) & "' AND Code = 'BUSINESSLOSSESS'")


            If dsData.Tables(0).Rows.Count > 0 Then
                sSPName = "Finproc_Trx_GeneralValueUpdate"
                pFiscalYear.Value = sYear
                sAction = "Update"
            Else
                sSPName = "Finproc_Trx_GeneralValueInsert"
                pFiscalYear.Value = sYear
                sAction = "Insert"
            End If

            pCompanyID.Value = gCompanyID
            pFiscalMonth.Value = inForm.cmbPeriod.SelectedValue
            pCode.Value = "BUSINESSLOSSESS"
            pDescription.Value = "Business Losses"
            ' The text is passed through IsDBNumberNull before it becomes the float parameter.
            pAmount.Value = clsExtended.IsDBNumberNull(inForm.txtHistoricalAdjusment.Text)

            ' A single audit entry is written, and its action comes only from the adjustment row's
            ' insert-or-update decision. If the audit insert fails, the method exits before any
            ' row is written.
            If clsExtended.gf_AuditTrialInsert(inForm.Name, "", "", "", "", "", "", "", "", "", pFiscalYear.Value, pFiscalMonth.Value, "", sAction, False) = False Then
                Exit Function
            End If
            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSPName, pCompanyID, pFiscalYear, pFiscalMonth, pCode, pDescription, pAmount, Nothing)

            dsData = gf_ExecuteDataset("Select Amount From Trx_GeneralValue Where CompanyID ='" & lf_QuoteSql(gCompanyID) & _
                                       "' AND FiscalYear = '" & lf_QuoteSql(sYear) & "' AND CAST(FiscalMonth as int)= '" & _
                                       lf_QuoteSql(inForm.cmbPeriod.SelectedValue) & "' AND Code = 'BUSSINESSFORFEITED'")
            If dsData.Tables(0).Rows.Count > 0 Then
                sSPName = "Finproc_Trx_GeneralValueUpdate"
                pFiscalYear.Value = sYear
            Else
                sSPName = "Finproc_Trx_GeneralValueInsert"
                pFiscalYear.Value = sYear
            End If

            pCompanyID.Value = gCompanyID
            pFiscalMonth.Value = inForm.cmbPeriod.SelectedValue
            pCode.Value = "BUSSINESSFORFEITED"
            pDescription.Value = "Business forfeited"
            pAmount.Value = clsExtended.IsDBNumberNull(inForm.txtForfeithed.Text)
            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSPName, pCompanyID, pFiscalYear, pFiscalMonth, pCode, pDescription, pAmount, Nothing)
            gf_SaveRecord = True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function
    ''' <summary>
    ''' Loads one period into the form and recomputes its balances. With sRetType "NextPeriod", the
    ''' combo first moves to the next period, and that value replaces sPeriod, which the caller sees
    ''' because it is ByRef. Missing rows show as 0.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef inForm As Object, ByRef sYear As String, ByRef sPeriod As String, Optional ByRef sRetType As String = "") As Boolean
        Try

            Dim pCompanyID, pYear, pPeriod As SqlParameter
            Dim pAggregated, pChargeable, pBalanceBF As SqlParameter
            Dim sSPName, sSQL As String
            Dim dsData As DataSet
            If sRetType = "NextPeriod" Then
                Call retrieveNextPeriod(inForm)
                sPeriod = inForm.cmbPeriod.SelectedValue
            End If
            pCompanyID = New SqlParameter("@sCompanyID", SqlDbType.NVarChar, 20)
            pYear = New SqlParameter("@sYear", SqlDbType.NVarChar, 20)
            pPeriod = New SqlParameter("@sPeriod", SqlDbType.NVarChar, 20)

            pAggregated = New SqlParameter("nAggregate", SqlDbType.NVarChar, 25)
            pChargeable = New SqlParameter("@nChargeable", SqlDbType.NVarChar, 25)
            pBalanceBF = New SqlParameter("@nBalanceBF", SqlDbType.NVarChar, 25)

            sSQL = "select * FROM Trx_GeneralValue WHERE CompanyID ='" & lf_QuoteSql(gCompanyID) & "' AND FiscalYear ='" & lf_QuoteSql(sYear) & _
                   "' AND CAST(FiscalMonth as int) = '" & lf_QuoteSql(sPeriod) & "' AND Code ='BUSINESSLOSSESS'"
            dsData = gf_ExecuteDataset(sSQL)
            With dsData.Tables(0)
                ' When the adjustment row exists, the combos are also set to its stored year and
                ' month.
                If .Rows.Count > 0 Then
                    inForm.cmbYear.Text = .Rows(0)("FiscalYear")
                    inForm.cmbPeriod.SelectedValue = .Rows(0)("FiscalMonth")
                    inForm.txtHistoricalAdjusment.Text = .Rows(0)("Amount")
                Else
                    inForm.txtHistoricalAdjusment.Text = 0
                End If
            End With
            dsData = Nothing

            sSQL = "select * FROM Trx_GeneralValue WHERE CompanyID ='" & lf_QuoteSql(gCompanyID) & "' AND FiscalYear ='" & lf_QuoteSql(sYear) & _
                   "' AND CAST(FiscalMonth as int)= '" & lf_QuoteSql(sPeriod) & "' AND Code ='BUSSINESSFORFEITED'"
            dsData = gf_ExecuteDataset(sSQL)
            With dsData.Tables(0)
                ' The year combo is disabled only when a forfeited row exists for this period.
                If .Rows.Count > 0 Then
                    inForm.txtForfeithed.Text = .Rows(0)("Amount")
                    inForm.cmbYear.Enabled = False
                Else
                    inForm.txtForfeithed.Text = 0
                End If
            End With

            sSPName = "Finproc_Trx_BusinessLosses_Computation"
            pCompanyID.Value = gCompanyID
            pYear.Value = sYear
            pPeriod.Value = sPeriod

            ' The three balances come back as output parameters of up to 25 characters and are
            ' copied straight into text boxes, then parsed again below.
            pAggregated.Direction = ParameterDirection.Output 'OUTPUT
            pChargeable.Direction = ParameterDirection.Output 'OUTPUT
            pBalanceBF.Direction = ParameterDirection.Output 'OUTPUT

            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSPName, pCompanyID, pYear, pPeriod, pAggregated, pChargeable, pBalanceBF)
            inForm.txtAggregate.Text = pAggregated.Value
            inForm.txtChargeable.Text = pChargeable.Value
            inForm.txtBalBF.Text = pBalanceBF.Value
            ' Total is BalBF + adjustment − forfeited, and BalCF is Aggregate + Chargeable. For
            ' example, BalBF 1000, adjustment 200 and forfeited 50 give a total of 1150; Aggregate
            ' 300 and Chargeable 100 give BalCF 400. CDbl parses with the current culture.
            inForm.txtTotal.Text = CDbl(inForm.txtBalBF.Text) + CDbl(inForm.txtHistoricalAdjusment.Text) - CDbl(inForm.txtForfeithed.Text)
            inForm.txtBalCF.Text = CDbl(inForm.txtAggregate.Text) + CDbl(inForm.txtChargeable.Text)
            ' Clears any error marker left on the form by an earlier gf_Validate.
            mdiMain.ErrorProvider.Clear()


        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)

        End Try
    End Function
    ''' <summary>
    ''' The result starts as True and turns False only when the forfeited amount, read through
    ''' IsDBNumberNull, is below zero. In that case the shared ErrorProvider marks that text box
    ''' with the resource message "NegValueValidation".
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef inForm As Object) As Boolean
        Try
            gf_Validate = True
            mdiMain.ErrorProvider.Clear()
            If clsExtended.IsDBNumberNull(inForm.txtForfeithed.Text) < 0 Then
                mdiMain.ErrorProvider.SetError(inForm.txtForfeithed, clsError.resourcesError.GetString("NegValueValidation"))
                gf_Validate = False
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Function

    ''' <summary>
    ''' Moves the period combo past the last period that has an adjustment row in gCurrentYear, not
    ''' in the year shown on the form. For example, if rows exist up to 4 and the highest period is
    ''' 12, it selects 5; if rows exist up to 12, it stays on 12. If there are no rows, MAX returns
    ''' null and the combo is left as it is.
    ''' </summary>
    Private Sub retrieveNextPeriod(ByRef inform As Object)
        Dim dsData As DataSet
        Dim sMax, CurrMonth, sNext As String

        Try
            sMax = clsExtended.retrieveMaxPeriod("")
            dsData = gf_ExecuteDataset("SELECT MAX(CAST(FiscalMonth AS int)) As MaxMonth " & _
                                        "FROM Trx_GeneralValue WHERE CompanyID ='" & lf_QuoteSql(gCompanyID) & _
                                        "' AND FiscalYear ='" & lf_QuoteSql(gCurrentYear) & _
                                        "' AND Code ='BUSINESSLOSSESS'")
            CurrMonth = inform.cmbPeriod.SelectedValue
            With dsData.Tables(0)
                If .Rows.Count > 0 Then
                    If IsDBNull(.Rows(0)("MaxMonth")) = False Then
                        sNext = .Rows(0)("MaxMonth")
                        ' This compares the text of the two values, not numbers.
                        If sNext <> sMax Then
                            CurrMonth = (CInt(sNext) + 1)
                            inform.cmbPeriod.SelectedValue = CurrMonth
                        Else
                            inform.cmbPeriod.SelectedValue = sNext
                        End If
                    End If
                End If
            End With

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Returns, as a string, how many adjustment rows exist for the year and period; "0" means
    ''' none, and "0" is also returned after an error. WITH (NOLOCK) reads without waiting for other
    ''' transactions' locks, so uncommitted rows may be counted.
    ''' </summary>
    Public Function gf_CheckData(ByRef inForm As Object, ByRef sYear As String, ByRef sPeriod As String) As String

        Dim dsData As DataSet
        Dim sSQL As String

        Try
            gf_CheckData = "0"

            sSQL = "SELECT * FROM Trx_GeneralValue WITH (NOLOCK) WHERE CompanyID ='" & lf_QuoteSql(gCompanyID) & "' AND FiscalYear ='" & lf_QuoteSql(sYear) & _
                   "' AND " & _
                   "      CAST(FiscalMonth as int) = '" & lf_QuoteSql(sPeriod) & "' AND Code ='BUSINESSLOSSESS'"
            dsData = gf_ExecuteDataset(sSQL)
            gf_CheckData = dsData.Tables(0).Rows.Count()


        Catch ex As Exception
            gf_CheckData = "0"
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Function
    ''' <summary>
    ''' Checks the current user group's save right (when blnIsSave is True) or delete right for the
    ''' form key "SingleBizLoss". Any exception gives False.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean

        Try
            gf_ValidateUserSecurities = True

            If blnIsSave = True Then
                gf_ValidateUserSecurities = gf_ValidateAllowSaveForm("SingleBizLoss", UserGroupId)
            Else
                gf_ValidateUserSecurities = gf_ValidateAllowDeleteForm("SingleBizLoss", UserGroupId)
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False
        End Try

    End Function

    ''' <summary>
    ''' Doubles each single quote so a value can sit inside a quoted SQL literal. Convert.ToString
    ''' turns Nothing or DBNull into an empty string first.
    ''' </summary>
    Private Shared Function lf_QuoteSql(ByVal oValue As Object) As String
        Return Replace(Convert.ToString(oValue), "'", "''")
    End Function
End Class
