' Keeps one "profit/(loss) before taxation" amount per company, fiscal year and period in
' Trx_GeneralValue under code PLBEFORETAX, and moves it between the database and a late-bound
' form's grid, year and period combos and amount textbox. Initialisation binds the grid and combos
' for the current year, and in YEAR mode it fixes the period to the year's last one. Retrieve can
' first advance the period through retrieveNextPeriod, and save looks for an existing row to
' choose the update or insert procedure. Save and delete write an audit entry first and stop if it
' fails. On an exception each function reports through gclsError and returns its default value.
Imports System.Data.SqlClient

Public Class clsProfitLossBeforeTax
    Inherits clsData
    ''' <summary>
    ''' The parameterless overrides have empty bodies, so they return False or Nothing; the work is
    ''' done by the overloads that take the form.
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

    ''' <summary>
    ''' Turns Nothing or DBNull into an empty string and doubles each single quote so the value can
    ''' sit inside a quoted SQL literal, e.g. ab'c becomes ab''c.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return CStr(value).Replace("'", "''")
    End Function

    Public Overloads Function gf_IntializeForm(ByRef inForm As Object) As Boolean
        Dim dsProfitLoss As DataSet
        Try

            '-----------------------------------------START----------------------------------------------------------------------------------------------------------------
            'PROFIT (LOSS) BEFORE Taxation                
            dsProfitLoss = gf_ExecuteDataset("Select FiscalYear, FiscalMonth, Amount From Trx_GeneralValue Where CompanyID = '" & SqlText(gCompanyID) & "' AND Code ='PLBEFORETAX' AND CAST(FiscalMonth as int)<> '99' AND Trx_GeneralValue.FiscalYear = '" & SqlText(gCurrentYear) & "' ORDER BY cast(FiscalMonth as int)")
            ' The grid shows only the current year's rows, excludes period 99, and orders by the
            ' integer value of FiscalMonth so that 10 sorts after 2 rather than before it.
            inForm.dgProfitLoss.DataSource = dsProfitLoss.Tables(0)
            inForm.dgProfitLoss.Refresh()
            inForm.dgProfitLoss.Columns("FiscalYear").Visible = False
            inForm.dgProfitLoss.Columns("FiscalMonth").HeaderText = "Period"
            inForm.dgProfitLoss.Columns("Amount").HeaderText = "Profit / (Loss) Before Taxation"

            dsProfitLoss.Dispose()

            dsProfitLoss = gf_ExecuteDataset("Select FiscalYear From M_Year Where CompanyID ='" & SqlText(gCompanyID) & "'")

            inForm.cmbYear.DropDownStyle = ComboBoxStyle.DropDownList
            inForm.cmbYear.DataSource = dsProfitLoss.Tables(0)
            inForm.cmbYear.DisplayMember = dsProfitLoss.Tables(0).Columns(0).ToString()
            inForm.cmbYear.ValueMember = dsProfitLoss.Tables(0).Columns(0).ToString()
            ' Both combos use their one query column as display and value member, so setting
            ' SelectedValue to gCurrentYear selects that year's entry.
            inForm.cmbYear.SelectedValue = gCurrentYear

            dsProfitLoss.Dispose()

            dsProfitLoss = gf_ExecuteDataset("Select FiscalMonth From M_Period Where CompanyID ='" & SqlText(gCompanyID) & "' AND FiscalYear ='" & SqlText(gCurrentYear) & "'Order by CAST(FiscalMonth AS int)")

            ' The period list comes from M_Period for the current year only, in numeric month
            ' order.
            inForm.cmbPeriod.DropDownStyle = ComboBoxStyle.DropDownList
            inForm.cmbPeriod.DataSource = dsProfitLoss.Tables(0)
            inForm.cmbPeriod.DisplayMember = dsProfitLoss.Tables(0).Columns(0).ToString()
            inForm.cmbPeriod.ValueMember = dsProfitLoss.Tables(0).Columns(0).ToString()


            ' In YEAR mode the user cannot pick a period; the combo is hidden and its Text is set
            ' to the year's maximum period, so later saves and retrievals target that single
            ' period.
            If gTransactionYearType = "YEAR" Then

                inForm.cmbPeriod.Visible = False
                inForm.lblPeriod.Visible = False
                inForm.cmbPeriod.Text = retrieveMaxPeriod(gCurrentYear)

            Else
                inForm.cmbPeriod.Visible = True
                inForm.lblPeriod.Visible = True

            End If

            '------------------------------------END-----------------------------------------------------------------------------------------------------
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)

        End Try

    End Function

    ''' <summary>
    ''' Deletes the PLBEFORETAX row for the selected year and period through a stored procedure; the
    ''' audit entry is written first, and if it fails the function returns False without deleting.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef inform As Object) As Boolean
        Dim pCompanyID As New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
        Dim pFiscalYear As New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
        Dim pFiscalMonth As New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
        Dim pCode As New SqlParameter("@Code", SqlDbType.NVarChar, 20)

        Dim sSQLCmd As String

        Try
            sSQLCmd = "Finproc_Trx_GeneralValueDelete"
            pCompanyID.Value = gCompanyID
            pFiscalYear.Value = inform.cmbYear.SelectedValue
            pFiscalMonth.Value = inform.cmbPeriod.SelectedValue

            pCode.Value = "PLBEFORETAX"
            If Not gf_AuditTrialInsert(inform.Name, "", "", "", "", "", "", "", "", "", pFiscalYear.Value, pFiscalMonth.Value, "", "Delete", False) Then
                Return False
            End If
            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSQLCmd, New SqlParameter() {pCompanyID, pFiscalYear, pFiscalMonth, pCode})
            Return True
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)

        End Try
    End Function

    ''' <summary>
    ''' Save is an upsert: an existing row for company, sYear and the selected period makes it call
    ''' the update procedure, otherwise the insert procedure, and the chosen action name is also
    ''' what the audit entry records.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef inForm As Object, ByRef sYear As String) As Boolean

        Dim dsProfitLoss As DataSet
        Dim pCompanyID As New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
        Dim pFIscalYear As New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
        Dim pFiscalMonth As New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
        Dim pCode As New SqlParameter("@Code", SqlDbType.NVarChar, 20)
        Dim pDescription As New SqlParameter("@Description", SqlDbType.NVarChar, 100)
        Dim pAmount As New SqlParameter("@Amount", SqlDbType.Float)
        Dim sSQLCmd As String
        Dim sTrxAction As String

        Try
            sTrxAction = ""
            ' Comparing CAST(FiscalMonth as int) with a quoted value lets SQL Server convert the
            ' literal to int, so a stored month of 03 matches a selected 3.
            dsProfitLoss = gf_ExecuteDataset("Select Amount From Trx_GeneralValue Where CompanyID ='" & SqlText(gCompanyID) & "'" & " AND FiscalYear = '" & SqlText(sYear) & "' AND CAST(FiscalMonth as int)= '" & SqlText(inForm.cmbPeriod.SelectedValue) & "' AND Code = 'PLBEFORETAX'")

            If dsProfitLoss.Tables(0).Rows.Count > 0 Then
                sSQLCmd = "Finproc_Trx_GeneralValueUpdate"
                pFIscalYear.Value = sYear
                sTrxAction = "Update"
            Else
                sSQLCmd = "Finproc_Trx_GeneralValueInsert"
                pFIscalYear.Value = sYear
                sTrxAction = "Insert"
            End If
            pCompanyID.Value = gCompanyID
            pFiscalMonth.Value = inForm.cmbPeriod.SelectedValue
            pCode.Value = "PLBEFORETAX"
            pDescription.Value = "Profit/(Loss) Before Taxation"
            pAmount.Value = IsDBNumberNull(inForm.txtPLBeforeTax.Text)

            ' The audit runs before the write, so a failed audit leaves the table untouched and
            ' returns False.
            If Not gf_AuditTrialInsert(inForm.Name, "", "", "", "", "", "", "", "", "", pFIscalYear.Value, pFiscalMonth.Value, "", sTrxAction, False) Then
                Return False
            End If
            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSQLCmd, New SqlParameter() {pCompanyID, pFIscalYear, pFiscalMonth, pCode, pDescription, pAmount, Nothing})
            Return True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)

        End Try
    End Function

    ''' <summary>
    ''' sPeriod is ByRef; in NextPeriod mode it is overwritten with the newly selected period, so
    ''' the caller sees the period that was actually loaded.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef inForm As Object, ByRef sYear As String, ByRef sPeriod As String, Optional ByRef sRetType As String = "") As Boolean
        Dim dsProfitLoss As DataSet
        Dim sSQLCmd As String

        Try

            'Retrieve next Quarter
            If sRetType = "NextPeriod" Then
                retrieveNextPeriod(inForm)
                sPeriod = inForm.cmbPeriod.SelectedValue
            End If

            sSQLCmd = "select * FROM Trx_GeneralValue WHERE FiscalYear ='" & SqlText(sYear) & "' AND CAST(FiscalMonth as int)= '" & SqlText(sPeriod) & "' AND Code ='PLBEFORETAX' AND CompanyID='" & SqlText(gCompanyID) & "'"
            dsProfitLoss = gf_ExecuteDataset(sSQLCmd)
            With dsProfitLoss.Tables(0)


                ' When a row exists, the amount, year and period are copied onto the form;
                ' otherwise only the amount is reset to 0 and the year and period selections stay
                ' as they were.
                If .Rows.Count > 0 Then
                    inForm.txtPLBeforeTax.Text = .Rows(0).Item("Amount")
                    inForm.cmbYear.Text = .Rows(0).Item("FiscalYear")
                    inForm.cmbPeriod.SelectedValue = .Rows(0).Item("FiscalMonth")
                Else
                    inForm.txtPLBeforeTax.Text = 0
                End If

            End With
            Return True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)

        End Try

    End Function

    ''' <summary>
    ''' Returns True on every call, as the Try body holds no checks.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef inForm As Object) As Boolean

        Try

            Return True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            GoTo Err
        End Try

Err:

    End Function

    ''' <summary>
    ''' Moves the period combo to the first period after the highest one already saved for the
    ''' current year, or keeps it on the last saved period when that is already the year's maximum
    ''' period. For example, with periods saved up to 3 and a maximum of 12, it selects 4; with 12
    ''' saved it selects 12. When nothing is saved, MaxMonth is DBNull and the selection is left
    ''' unchanged.
    ''' </summary>
    Private Sub retrieveNextPeriod(ByRef inform As Object)

        Dim dsMaxPeriod As DataSet
        Dim sSQL As String
        Dim sCurrentMonth As String
        Dim sNextMonth As String
        Dim sMaxPeriod As String

        Try
            sCurrentMonth = retrieveMaxPeriod(gCurrentYear)

            sSQL = "SELECT MAX(CAST(FiscalMonth AS int)) As MaxMonth FROM Trx_GeneralValue WHERE CompanyID ='" & SqlText(gCompanyID) & "' AND FiscalYear ='" & SqlText(gCurrentYear) & "' AND Code ='PLBEFORETAX'"
            dsMaxPeriod = gf_ExecuteDataset(sSQL)
            sNextMonth = inform.cmbPeriod.SelectedValue

            With dsMaxPeriod.Tables(0)
                If .Rows.Count > 0 Then
                    If Not IsDBNull(.Rows(0).Item("MaxMonth")) Then
                        sMaxPeriod = .Rows(0).Item("MaxMonth")
                        ' The highest saved month comes back as an int and is compared as a string
                        ' with retrieveMaxPeriod's result, so the two are equal only when their
                        ' text matches.
                        If sMaxPeriod <> sCurrentMonth Then
                            sNextMonth = CInt(sMaxPeriod) + 1
                            inform.cmbPeriod.SelectedValue = sNextMonth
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
    ''' Counts the PLBEFORETAX rows for the given year and period; callers can use a result above
    ''' zero to tell that a value already exists. NOLOCK lets the count read uncommitted rows, and
    ''' the result is 0 when an error occurs.
    ''' </summary>
    Public Function gf_CheckRow(ByRef inForm As Object, ByRef sYear As String, ByRef sPeriod As String) As Integer
        Dim iTotalRow As Integer
        Dim sSQLCmd As String
        Dim dsRows As DataSet

        Try
            iTotalRow = 0
            sSQLCmd = "SELECT * FROM Trx_GeneralValue WITH (NOLOCK) WHERE FiscalYear ='" & SqlText(sYear) & "' AND CAST(FiscalMonth as int)= '" & SqlText(sPeriod) & "' AND Code ='PLBEFORETAX' AND       CompanyID='" & SqlText(gCompanyID) & "'"
            dsRows = gf_ExecuteDataset(sSQLCmd)
            iTotalRow = dsRows.Tables(0).Rows.Count
        Catch ex As Exception
            iTotalRow = 0
            gclsError.gf_ErrorHandler(ex, True)
        End Try
        Return iTotalRow
    End Function

    ''' <summary>
    ''' blnIsSave chooses between the save and delete permission checks for the form key
    ''' SingleIncomeExp and the user's group; an exception yields False.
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
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False
        End Try
    End Function

End Class
