' Maintains this company's monthly TAXLIABILITIES adjustment rows in Trx_GeneralValue and works
' out a current tax liabilities roll-forward for a form passed in as a late-bound Object.
' gf_IntializeForm fills the history grid and the year and period lists. gf_RetrieveRecord loads
' one period's adjustment and runs the computation procedure. gf_SaveRecord and gf_DeleteRecord
' write or remove a row, but only after an audit entry succeeds. Company and year come from shared
' globals such as gCompanyID and gCurrentYear, and exceptions go to gclsError instead of reaching
' the caller, so callers get the function's default result or "0" from gf_CheckData.
Imports System.Data.SqlClient
Imports FMS.FMergeControl.FMergeCtrl
Imports FMS.FMergeExtension.clsExtension
Public Class clsCurrentTaxLiabilities
    Inherits clsData

#Region " Define Database Structure "
    ''' <summary>
    ''' The parameterless overrides have empty bodies, so each returns its type's default (False, or
    ''' Nothing for the DataSet); the overloads below take the form and keys and do the work.
    ''' </summary>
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

#End Region

#Region " Intialize Form "

    Public Overloads Function gf_IntializeForm(ByRef inForm As Object) As Boolean

        Try
            Dim dsOption As DataSet
            Dim sSQL As String

            ' Values are embedded in quoted SQL literals with single quotes doubled. Rows stored
            ' with period 99 are left out, and FiscalMonth is cast to int for that test and for
            ' the ordering, so month 10 sorts after month 9 rather than after 1.
            sSQL = "Select FiscalYear, FiscalMonth, Amount From Trx_GeneralValue " & _
            "Where CompanyID ='" & Replace(gCompanyID, "'", "''") & "' AND Code = 'TAXLIABILITIES' AND CAST(FiscalMonth as int)<> '99' AND FiscalYear='" & Replace(gCurrentYear, "'", "''") & "' ORDER BY CAST(FiscalMonth as int)"

            dsOption = clsConnection.gf_ExecuteDataset(sSQL)
            ' The form is late-bound, so a control name or column name that does not exist fails
            ' only at run time and lands in the error handler; the header renames depend on the
            ' column names selected above.
            inForm.dgTaxPaymentOther.DataSource = dsOption.Tables(0)
            inForm.dgTaxPaymentOther.Refresh()
            inForm.dgTaxPaymentOther.Columns("FiscalYear").HeaderText = "Year"
            inForm.dgTaxPaymentOther.Columns("FiscalMonth").HeaderText = "Period"
            inForm.dgTaxPaymentOther.Columns("Amount").HeaderText = "Historical Adjustment"
            dsOption.Dispose()

            'control combo boxes

            sSQL = "Select FiscalMonth From M_Period Where CompanyID ='" & Replace(gCompanyID, "'", "''") & "' AND FiscalYear ='" & Replace(gCurrentYear, "'", "''") & "'Order by CAST(FiscalMonth AS int)"

            dsOption = clsConnection.gf_ExecuteDataset(sSQL)
            inForm.cmbPeriod.DropDownStyle = ComboBoxStyle.DropDownList
            inForm.cmbPeriod.DataSource = dsOption.Tables(0)
            inForm.cmbPeriod.DisplayMember = dsOption.Tables(0).Columns(0).ToString
            inForm.cmbPeriod.ValueMember = dsOption.Tables(0).Columns(0).ToString

            ' In YEAR mode the period list is hidden and pinned to the year's last period, so
            ' saves and retrieves made through cmbPeriod always act on that period.
            If gTransactionYearType = "YEAR" Then
                inForm.cmbPeriod.Visible = False
                inForm.lblPeriod.Visible = False
                inForm.cmbPeriod.Text = clsExtended.retrieveMaxPeriod(gCurrentYear)
            Else
                inForm.cmbPeriod.Visible = True
                inForm.lblPeriod.Visible = True
            End If

            dsOption.Dispose()

            dsOption = clsConnection.gf_ExecuteDataset("Select FiscalYear From M_Year Where CompanyID ='" & Replace(gCompanyID, "'", "''") & "'")
            inForm.cmbYear.DropDownStyle = ComboBoxStyle.DropDownList
            inForm.cmbYear.DataSource = dsOption.Tables(0)
            inForm.cmbYear.DisplayMember = dsOption.Tables(0).Columns(0).ToString
            inForm.cmbYear.ValueMember = dsOption.Tables(0).Columns(0).ToString

            dsOption.Dispose()
            dsOption = clsConnection.gf_ExecuteDataset("Select CurrentYear From M_CompanyProfile Where CompanyID ='" & Replace(gCompanyID, "'", "''") & "'")
            ' Rows(0) assumes a profile row exists for the company; with none, the exception goes
            ' to the handler and the year list keeps its first entry.
            inForm.cmbYear.SelectedValue = dsOption.Tables(0).Rows(0).Item(0)
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

#End Region

#Region " Delete Record "

    Public Overloads Function gf_DeleteRecord(ByRef sYear As String, ByRef sPeriod As String, ByRef sFormName As String) As Boolean
        Dim prmCompanyID As SqlParameter
        Dim prmYear As SqlParameter
        Dim prmPeriod As SqlParameter
        Dim prmCode As SqlParameter
        Dim sSPName As String

        Try
            ' The SQL parameter names, not the variable names, decide what each carries:
            ' @CompanyID gets gCompanyID, @FiscalYear gets sYear, @FiscalMonth gets sPeriod and
            ' @Code gets the fixed code.
            prmYear = New SqlClient.SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            prmPeriod = New SqlClient.SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            prmCode = New SqlClient.SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            prmCompanyID = New SqlClient.SqlParameter("@Code", SqlDbType.NVarChar, 20)

            sSPName = "Finproc_Trx_GeneralValueDelete"

            'Assign Value to Parameter
            prmYear.Value = gCompanyID
            prmPeriod.Value = sYear
            prmCode.Value = sPeriod
            prmCompanyID.Value = "TAXLIABILITIES"

            ' The audit entry is written first; if it fails, the function returns its still-unset
            ' False and nothing is deleted.
            If gf_AuditTrialInsert(sFormName, "", "", "", "", "", "", "", "", "", prmPeriod.Value, prmCode.Value, "", "Delete", False) = False Then Return gf_DeleteRecord

            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSPName, prmYear, prmPeriod, prmCode, prmCompanyID)
            ' Only reached when the procedure call returns without throwing; an exception leaves
            ' the result False.
            gf_DeleteRecord = True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

#End Region

#Region " Save Data "

    Public Overloads Function gf_SaveRecord(ByRef inForm As Object, ByRef sYear As String) As Boolean
        '**Declare
        Dim dsOption As DataSet
        Dim prmCompanyID As SqlParameter
        Dim prmYear As SqlParameter
        Dim prmPeriod As SqlParameter
        Dim prmCode As SqlParameter
        Dim prmDesc As SqlParameter
        Dim prmAmt As SqlParameter
        Dim sSPName As String
        Dim sStatus As String = ""

        Try
            prmCompanyID = New SqlClient.SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            prmYear = New SqlClient.SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            prmPeriod = New SqlClient.SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            prmCode = New SqlClient.SqlParameter("@Code", SqlDbType.NVarChar, 20)
            prmDesc = New SqlClient.SqlParameter("@Description", SqlDbType.NVarChar, 100)
            prmAmt = New SqlClient.SqlParameter("@Amount", SqlDbType.NVarChar, 20)

            '** Check Data has been insert before
            dsOption = clsConnection.gf_ExecuteDataset("Select Amount From Trx_GeneralValue Where CompanyID ='" & Replace(gCompanyID, "'", "''") & "'" _
            & " AND FiscalYear = '" & Replace(sYear, "'", "''") & "' AND CAST(FiscalMonth as int) = '" & Replace(inForm.cmbPeriod.SelectedValue, "'", "''") & "' AND Code = 'TAXLIABILITIES'")

            ' The existence check, the update and the insert all use sYear.
            If dsOption.Tables(0).Rows.Count > 0 Then
                sSPName = "Finproc_Trx_GeneralValueUpdate"
                prmYear.Value = sYear
                sStatus = "Update"
            Else
                sSPName = "Finproc_Trx_GeneralValueInsert"
                prmYear.Value = sYear
                sStatus = "Insert"
            End If

            prmCompanyID.Value = gCompanyID
            prmPeriod.Value = inForm.cmbPeriod.SelectedValue
            prmCode.Value = "TAXLIABILITIES"
            prmDesc.Value = "Current Tax Liabilities"
            ' The amount is passed through clsExtended.IsDBNumberNull before being sent as an
            ' NVarChar parameter.
            prmAmt.Value = clsExtended.IsDBNumberNull(inForm.txtHistoricalAdj.Text)

            ' sStatus records whether this is an insert or an update in the audit trail; a failed
            ' audit stops the save before any write.
            If gf_AuditTrialInsert(inForm.Name, "", "", "", "", "", "", "", "", "", prmYear.Value, prmPeriod.Value, "", sStatus, False) = False Then
                Return False
            End If

            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSPName, prmCompanyID, prmYear, prmPeriod, prmCode, prmDesc, prmAmt, Nothing)
            Return True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Function

#End Region

#Region " Retrieve Data "

    Public Overloads Function gf_RetrieveRecord(ByRef inForm As Object, _
    ByRef sYear As String, ByRef sPeriod As Integer, Optional ByRef sRetType As String = "") As Boolean
        Dim dsOption As DataSet
        Dim prmCompanyID As SqlClient.SqlParameter
        Dim prmYear As SqlClient.SqlParameter
        Dim prmPeriodFrom As SqlClient.SqlParameter
        Dim prmCurrentProvision As SqlClient.SqlParameter
        Dim prmTaxDeducted As SqlClient.SqlParameter
        Dim prmPaymentRecovery As SqlClient.SqlParameter
        Dim prmUnderOver As SqlClient.SqlParameter
        Dim prmBalanceBF As SqlClient.SqlParameter
        Dim sSPName As String
        Dim sSQL As String
        Dim dtData As DataTable

        Try

            ' In NextPeriod mode the period list is moved first, and because sPeriod is ByRef the
            ' caller's variable is overwritten with the newly selected period.
            If sRetType = "NextPeriod" Then
                retrieveNextPeriod(inForm)
                sPeriod = inForm.cmbPeriod.SelectedValue
            End If

            prmCompanyID = New SqlParameter("@sCompanyID", SqlDbType.NVarChar, 20)
            prmYear = New SqlParameter("@sYear", SqlDbType.NVarChar, 20)
            prmPeriodFrom = New SqlParameter("@sPeriod", SqlDbType.NVarChar, 20)
            prmCurrentProvision = New SqlParameter("@nCurrentProvision", SqlDbType.NVarChar, 25)
            prmTaxDeducted = New SqlParameter("@nTaxAtSource", SqlDbType.NVarChar, 25)
            prmPaymentRecovery = New SqlParameter("@nPaymentRecovery", SqlDbType.NVarChar, 25)
            prmUnderOver = New SqlParameter("@nUnderOver", SqlDbType.NVarChar, 25)
            prmBalanceBF = New SqlParameter("@nBalanceBF", SqlDbType.NVarChar, 25)

            ' sPeriod is an Integer, so it is concatenated without quote doubling.
            sSQL = "select * FROM Trx_GeneralValue WHERE CompanyID='" & Replace(gCompanyID, "'", "''") & "'" _
                                        & " AND FiscalYear ='" & Replace(sYear, "'", "''") & "'" _
                                        & " AND CAST(FiscalMonth as int)='" & sPeriod & "'" _
                                            & " AND Code ='TAXLIABILITIES'"

            dsOption = clsConnection.gf_ExecuteDataset(sSQL)

            dtData = dsOption.Tables(0)

            ' When no row exists the form's controls keep their current values, including
            ' txtHistoricalAdj, which the totals below still read.
            If dtData.Rows.Count > 0 Then
                inForm.cmbYear.SelectedValue = dtData.Rows(0).Item("FiscalYear")
                inForm.cmbPeriod.SelectedValue = dtData.Rows(0).Item("FiscalMonth")
                inForm.txtHistoricalAdj.Text = dtData.Rows(0).Item("Amount")

                ' The year list is locked once an existing record is shown.
                inForm.cmbYear.Enabled = False
            End If

            dtData = Nothing

            sSPName = "Finproc_Trx_CurrentTaxLiabilities_Computation"

            prmCompanyID.Value = gCompanyID
            prmYear.Value = sYear
            prmPeriodFrom.Value = sPeriod


            ' The five results come back as output parameters and are copied into text boxes after
            ' the call.
            prmCurrentProvision.Direction = ParameterDirection.Output
            prmTaxDeducted.Direction = ParameterDirection.Output
            prmPaymentRecovery.Direction = ParameterDirection.Output
            prmUnderOver.Direction = ParameterDirection.Output
            prmBalanceBF.Direction = ParameterDirection.Output

            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSPName, prmCompanyID, prmYear, prmPeriodFrom, _
            prmCurrentProvision, prmTaxDeducted, prmPaymentRecovery, prmUnderOver, prmBalanceBF)

            inForm.txtCurrentYearProvision.Text = prmCurrentProvision.Value
            inForm.txtTaxDeducted.Text = prmTaxDeducted.Value
            inForm.txtPaymentRecovery.Text = prmPaymentRecovery.Value
            inForm.txtUnderProvision.Text = prmUnderOver.Value
            inForm.txtBalanceBF.Text = prmBalanceBF.Value

            ' txtTotal must be written before txtBalanceCF, because the carried-forward sum reads
            ' it back from the text box.
            inForm.txtTotal.Text = clsExtended.IsDBNumberNull(inForm.txtBalanceBF.Text) + _
                                    clsExtended.IsDBNumberNull(inForm.txtHistoricalAdj.Text)

            ' All five values are added, so any item meant to reduce the balance has to come back
            ' from the procedure as a negative value; with Total 1200, provision 500,
            ' under-provision 0, tax deducted -300 and payment -100, the carried-forward balance
            ' is 1300.
            inForm.txtBalanceCF.Text = clsExtended.IsDBNumberNull(inForm.txtTotal.Text) + _
                                            clsExtended.IsDBNumberNull(inForm.txtCurrentYearProvision.Text) + _
                                            clsExtended.IsDBNumberNull(inForm.txtUnderProvision.Text) + _
                                            clsExtended.IsDBNumberNull(inForm.txtTaxDeducted.Text) + _
                                            clsExtended.IsDBNumberNull(inForm.txtPaymentRecovery.Text)

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

#End Region

#Region " Validate "

    ''' <summary>
    ''' Has no checks, so it returns True.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef inForm As Object) As Boolean

        Try
            gf_Validate = True
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
        End Try

    End Function

#End Region

#Region "Retrieve Next Period"
    ''' <summary>
    ''' Moves the period list to the first month after the highest saved TAXLIABILITIES month of
    ''' gCurrentYear, or keeps it on that month when it is already the year's last period.
    ''' </summary>
    Private Sub retrieveNextPeriod(ByRef inform As Object)
        Dim dsOption As DataSet
        Dim sCurrYearMaxPeriod As String
        Dim sDBMaxPeriod As String
        Dim sTextPeriod As String
        Try
            sCurrYearMaxPeriod = clsExtended.retrieveMaxPeriod(gCurrentYear)

            ' MAX over an empty set yields one row with a null value, so the null test below is
            ' what catches a year with no saved months, and in that case the selection stays as it
            ' was.
            dsOption = clsConnection.gf_ExecuteDataset("SELECT MAX(CAST(FiscalMonth AS int)) As MaxMonth FROM Trx_GeneralValue WHERE CompanyID ='" & Replace(gCompanyID, "'", "''") & "' AND FiscalYear ='" & Replace(gCurrentYear, "'", "''") & "' AND Code ='TAXLIABILITIES'")
            sTextPeriod = inform.cmbPeriod.SelectedValue
            With dsOption.Tables(0)
                If .Rows.Count > 0 Then
                    If Not IsDBNull(.Rows(0).Item("MaxMonth")) Then
                        sDBMaxPeriod = .Rows(0).Item("MaxMonth")
                        ' Compared as strings: with months saved up to 5 and a last period of 12,
                        ' "5" differs from "12" and period 6 is selected.
                        If sDBMaxPeriod <> sCurrYearMaxPeriod Then
                            ' The result is set as SelectedValue, so if no entry in the list has
                            ' that value the selection does not move to it.
                            sTextPeriod = CInt(sDBMaxPeriod) + 1
                            inform.cmbPeriod.SelectedValue = sTextPeriod
                        Else
                            inform.cmbPeriod.SelectedValue = sDBMaxPeriod
                        End If
                    End If
                End If
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Returns the number of matching TAXLIABILITIES rows as a string, so "0" means new and
    ''' anything else means an existing record. Any error also yields "0".
    ''' </summary>
    Public Function gf_CheckData(ByRef inForm As Object, ByRef sYear As String, ByRef sPeriod As String) As String
        'check whether new or update
        Dim sStatus As String
        Dim dsOption As DataSet
        Dim sSQL As String
        Try
            sStatus = "0"

            ' WITH (NOLOCK) reads without waiting on locks, so the count can include rows from
            ' uncommitted transactions.
            sSQL = "SELECT * FROM Trx_GeneralValue WITH (NOLOCK) WHERE CompanyID='" & Replace(gCompanyID, "'", "''") & "'" _
                & " AND FiscalYear ='" & Replace(sYear, "'", "''") & "' AND " _
                & "      CAST(FiscalMonth as int)='" & Replace(sPeriod, "'", "''") & "' AND Code ='TAXLIABILITIES'"

            dsOption = clsConnection.gf_ExecuteDataset(sSQL)
            ' The integer row count is converted implicitly to the string result.
            sStatus = dsOption.Tables(0).Rows.Count

        Catch ex As Exception
            sStatus = "0"
            gclsError.gf_ErrorHandler(ex, True)
        End Try
        Return sStatus

    End Function

#Region " Validate "

    ''' <summary>
    ''' Both branches check the same screen name; blnIsSave picks the save permission check,
    ''' otherwise the delete check. Any exception denies the action.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean
        Dim sScreenName As String
        Dim sTempUserGroup As String
        Try
            gf_ValidateUserSecurities = True
            If blnIsSave Then
                sScreenName = "SingleCurTaxDETTax"
                ' UserGroupId is copied into a local before the check and written back from it
                ' afterwards, so whatever value the local holds after the call becomes the shared
                ' group id.
                sTempUserGroup = UserGroupId
                gf_ValidateUserSecurities = gf_ValidateAllowSaveForm(sScreenName, sTempUserGroup)
                UserGroupId = sTempUserGroup
            Else
                sScreenName = "SingleCurTaxDETTax"
                sTempUserGroup = UserGroupId
                gf_ValidateUserSecurities = gf_ValidateAllowDeleteForm(sScreenName, sTempUserGroup)
                UserGroupId = sTempUserGroup
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False
        End Try

    End Function

#End Region
End Class
