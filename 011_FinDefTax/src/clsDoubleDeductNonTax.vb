' Keeps one amount per company, fiscal year, period and "C"-group account code, working on a form
' passed in as a late-bound Object. gf_IntializeForm loads the grid and the year, item and period
' combos, and the other methods later read their selections. Saving first updates or inserts the
' account in M_AccCode, then deletes any row for that period and inserts it again with the new
' amount. Deleting and saving both write an audit-trail entry before their final database write.
' gCompanyID and gCurrentYear scope almost every query.
Imports FMergeControl.FMerge_ComboBox
Imports FMergeExtension.clsExtended
Imports FMergeControl
Imports DrateTix
Imports System.Data.SqlClient
Imports FinDefTax.clsData

''' <summary>
''' The parameterless overrides have empty bodies, so they return the default value: False, or
''' Nothing for the DataSet. The overloads that take the form do the real work.
''' </summary>
Public Class clsDoubleDeductNonTax
    Inherits clsData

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
    ''' The shared ErrorProvider is cleared first so marks from an earlier attempt disappear. Only
    ''' the item description is checked, and an empty text sets an error on that combo and returns
    ''' False.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef inForm As Object) As Boolean
        'Created: 04 Nov 2005
        'Purpose: Validate the value key in

        Try
            gf_Validate = True
            mdiMain.ErrorProvider.Clear()
            If inForm.cmbItemDesc.Text = "" Then
                mdiMain.ErrorProvider.SetError(inForm.cmbItemDesc, clsError.resourcesError.GetString("FinanceLeaveItemDesc"))
                gf_Validate = False
                Exit Function
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Function
    ''' <summary>
    ''' Runs four queries in turn, reusing RsRet, and binds each result to a form control. Other
    ''' methods read these bindings, so this must run first.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef inForm As Object) As Boolean
        'Created: 07 Nov 2005
        'Purpose: To intialize form

        Dim RsRet As Data.DataSet

        ' Period 99 is left out of the grid. Months are cast to int for both filtering and
        ' ordering, so "10" sorts after "9" rather than after "1".
        RsRet = gf_ExecuteDataset("Select M_AccCode.Description, Trx_DoubleDeductNonTaxPD.* From Trx_DoubleDeductNonTaxPD INNER JOIN M_AccCode ON Trx_DoubleDeductNonTaxPD.AccCode = M_AccCode.AccCode Where Trx_DoubleDeductNonTaxPD.CompanyID ='" & gCompanyID & "' AND M_AccCode.CompanyID='" & gCompanyID & "' AND CAST(Trx_DoubleDeductNonTaxPD.FiscalMonth as int)<> '99' AND Trx_DoubleDeductNonTaxPD.FiscalYear = '" & gCurrentYear & "' ORDER BY Cast(Trx_DoubleDeductNonTaxPD.FiscalMonth as int)")
        inForm.dgDoubleDeduction.DataSource = RsRet.Tables(0)
        inForm.dgDoubleDeduction.Refresh()
        ' The key columns stay in the bound table, hidden, so they remain available from the
        ' grid's rows.
        inForm.dgDoubleDeduction.Columns("CompanyID").Visible = False
        inForm.dgDoubleDeduction.Columns("AccCode").Visible = False
        inForm.dgDoubleDeduction.Columns("FiscalYear").Visible = False
        inForm.dgDoubleDeduction.Columns("Description").HeaderText = "Description"
        inForm.dgDoubleDeduction.Columns("FiscalMonth").HeaderText = "Period"
        inForm.dgDoubleDeduction.Columns("FiscalYear").DisplayIndex = 0
        inForm.dgDoubleDeduction.Columns("FiscalMonth").DisplayIndex = 1
        inForm.dgDoubleDeduction.Columns("Description").DisplayIndex = 2
        RsRet.Dispose()

        RsRet = gf_ExecuteDataset("Select FiscalYear From M_Year Where CompanyID ='" & gCompanyID & "'")
        ' DropDownList restricts the year to values in M_Year for this company. The current year
        ' is then preselected.
        inForm.cmbFinancialYear.DropDownStyle = ComboBoxStyle.DropDownList
        inForm.cmbFinancialYear.DataSource = RsRet.Tables(0)
        inForm.cmbFinancialYear.DisplayMember = RsRet.Tables(0).Columns(0).ToString
        inForm.cmbFinancialYear.ValueMember = RsRet.Tables(0).Columns(0).ToString

        inForm.cmbFinancialYear.SelectedValue = gCurrentYear
        RsRet.Dispose()

        ' Only GroupType "C" accounts are listed. DropDown style lets the user type a description
        ' that is not in the list, and gf_SaveRecord then inserts it as a new account.
        RsRet = gf_ExecuteDataset("select AccCode, Description from M_AccCode Where CompanyID ='" & gCompanyID & "' AND GroupType = 'C'  ORDER BY Description ")
        inForm.cmbItemDesc.DropDownStyle = ComboBoxStyle.DropDown
        inForm.cmbItemDesc.DataSource = RsRet.Tables(0)
        inForm.cmbItemDesc.DisplayMember = RsRet.Tables(0).Columns(1).ToString
        inForm.cmbItemDesc.ValueMember = RsRet.Tables(0).Columns(0).ToString
        RsRet.Dispose()

        ' The period list covers only the current year, ordered numerically.
        RsRet = gf_ExecuteDataset("Select FiscalMonth From M_Period Where CompanyID ='" & gCompanyID & "' AND FiscalYear ='" & gCurrentYear & "'Order by CAST(FiscalMonth AS int)")
        inForm.cmbPeriod.DropDownStyle = ComboBoxStyle.DropDownList
        inForm.cmbPeriod.DataSource = RsRet.Tables(0)
        inForm.cmbPeriod.DisplayMember = RsRet.Tables(0).Columns(0).ToString
        inForm.cmbPeriod.ValueMember = RsRet.Tables(0).Columns(0).ToString

        'Get the last period amount in year-end month
        If gTransactionYearType = "YEAR" Then
            ' In yearly mode the period controls are hidden and the period is fixed to the value
            ' from retrieveMaxPeriod(""). Setting Text on a DropDownList selects the matching
            ' item.
            inForm.cmbPeriod.Visible = False
            inForm.lblPeriod.Visible = False
            inForm.cmbPeriod.Text = retrieveMaxPeriod("")
        Else
            inForm.cmbPeriod.Visible = True
            inForm.lblPeriod.Visible = True
        End If
    End Function

    ''' <summary>
    ''' AccCode is the account's code as a string. When it is "0", the output parameter from the
    ''' M_AccCode step supplies the code used for the period rows.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef inForm As Object, ByRef AccCode As String) As Boolean


        Dim RsRet As Data.DataSet
        Dim sInOutMode As String = ""
        Dim sRetType As String = ""
        Dim sSPName As String

        Dim prmCompanyID As New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
        Dim prmDescription As New SqlParameter("@Description", SqlDbType.NVarChar, 100)
        Dim prmGroupType As New SqlParameter("@GroupType", SqlDbType.NVarChar, 20)
        Dim prmAccCodeRtn As New SqlParameter("@AccCodeRtn", SqlDbType.Int)

        Dim prmPDCompanyID As New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
        Dim prmPDFiscalYear As New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
        Dim prmPDFiscalMonth As New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
        Dim prmPDAmount As New SqlParameter("@Amount", SqlDbType.NVarChar, 20)
        Dim prmAccCode As New SqlParameter("@AccCode", SqlDbType.Int, 20)

        ' An existing account row with this code chooses the update procedure. With no row, the
        ' insert procedure runs and returns the new code through @AccCodeRtn.
        RsRet = gf_ExecuteDataset("Select * From M_AccCode Where CompanyID ='" & gCompanyID & "' AND AccCode ='" & EscapeQuotes(AccCode) & "'")
        If RsRet.Tables(0).Rows.Count > 0 Then
            sSPName = "Finproc_M_AccCodeUpdate"
            prmAccCode.Value = AccCode
            AccCode = AccCode
        Else
            sSPName = "Finproc_M_AccCodeInsert"
            prmAccCodeRtn.Direction = ParameterDirection.Output
            prmAccCode.Value = "0"
        End If

        prmCompanyID.Value = gCompanyID
        prmDescription.Value = inForm.cmbItemDesc.Text
        prmGroupType.Value = "C"

        ' IIf passes the output parameter only when AccCode is "0". Otherwise Nothing takes its
        ' place in the argument list.
        Call gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSPName, _
            prmCompanyID, prmDescription, prmGroupType, prmAccCode, IIf(AccCode = "0", prmAccCodeRtn, Nothing))
        RsRet.Dispose()

        ' The existing-row check uses the period and year chosen in the combos.
        RsRet = gf_ExecuteDataset("Select * From Trx_DoubleDeductNonTaxPD Where CompanyID ='" & gCompanyID & "' AND AccCode ='" & EscapeQuotes(AccCode) & "' AND CAST(FiscalMonth as int)= '" & EscapeQuotes(inForm.cmbPeriod.SelectedValue) & "' AND FiscalYear ='" & EscapeQuotes(inForm.cmbFinancialYear.SelectedValue) & "'")
        If RsRet.Tables(0).Rows.Count > 0 Then 'Update
            Try
                ' An existing period row is deleted here and then recreated by the insert further
                ' down, so an update is a delete followed by an insert.
                sSPName = "Finproc_Trx_DoubleDeductNonTaxPDDelete"
                If AccCode = "0" Then
                    prmAccCode.Value = prmAccCodeRtn.Value
                Else
                    prmAccCode.Value = CInt(AccCode)
                End If

                sRetType = gf_RetrieveRecord(prmAccCode.Value, inForm.cmbPeriod.SelectedValue)
                sInOutMode = "Update"

                prmCompanyID.Value = gCompanyID
                prmPDFiscalYear.Value = inForm.cmbFinancialYear.SelectedValue
                prmPDFiscalMonth.Value = inForm.cmbPeriod.SelectedValue

                Call gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSPName, _
                    prmCompanyID, prmPDFiscalYear, prmPDFiscalMonth, prmAccCode)
            Catch ex As Exception
                ' An error in the delete step is reported, and the method carries on to the audit
                ' trail and the insert.
                gclsError.gf_ErrorHandler(ex, True)
            End Try


        Else 'Insert
            sInOutMode = "Insert"
        End If

        'Audit Trail
        If gf_AuditTrialInsert(inForm.Name, "", "", "", "", "", "", prmDescription.Value, "", "", prmPDFiscalYear.Value, prmPDFiscalMonth.Value, "", sInOutMode, False) = False Then
            ' A failed audit insert ends the save before the period row is inserted. By then the
            ' M_AccCode write, and any delete, have already run.
            gf_SaveRecord = False
            Exit Function
        End If

        ' The inserted row takes its year from gCurrentYear, not from the year combo. The amount
        ' text passes through IsDBNumberNull before it is sent.
        sSPName = "Finproc_Trx_DoubleDeductNonTaxPDInsert"
        If AccCode = "0" Then
            prmAccCode.Value = prmAccCodeRtn.Value
        Else
            prmAccCode.Value = CInt(AccCode)
        End If

        prmPDCompanyID.Value = gCompanyID
        prmPDFiscalYear.Value = gCurrentYear
        prmPDFiscalMonth.Value = inForm.cmbPeriod.SelectedValue
        prmPDAmount.Value = IsDBNumberNull(inForm.txtAmount.Text)

        Call gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSPName, _
                                      prmPDCompanyID, prmPDFiscalYear, prmPDFiscalMonth, prmAccCode, prmPDAmount, Nothing)

    End Function

    ''' <summary>
    ''' The account, year and period all come from the combos' selected values.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef inForm As Object) As Boolean

        Try
            Dim sFinCode As String
            sFinCode = ""
            Dim prmAccCode As New SqlParameter("@AccCode", SqlDbType.Int)
            Dim prmCompanyID As New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            Dim prmFiscalYear As New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            Dim prmFiscalMonth As New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            Dim sSPName = "Finproc_Trx_DoubleDeductNonTaxPDDelete"

            prmAccCode.Value = inForm.cmbItemDesc.SelectedValue
            prmCompanyID.Value = gCompanyID
            prmFiscalYear.Value = inForm.cmbFinancialYear.SelectedValue
            prmFiscalMonth.Value = inForm.cmbPeriod.SelectedValue

            ' The description is read before the delete so the audit entry can record it. It is an
            ' empty string when no matching row exists for the current year.
            sFinCode = gf_RetrieveRecord(prmAccCode.Value, prmFiscalMonth.Value)

            ' The audit entry records gCurrentYear, while the delete uses the year combo. If the
            ' audit insert fails, nothing is deleted.
            If gf_AuditTrialInsert(inForm.Name, "", "", "", "", "", "", sFinCode, "", "", gCurrentYear, prmFiscalMonth.Value, "", "Delete", False) = False Then
                gf_DeleteRecord = False
                Exit Function
            End If

            Call gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSPName, _
                prmCompanyID, prmFiscalYear, prmFiscalMonth, prmAccCode)

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' sMonth is ByRef. With sRetType "NextPeriod", the period combo is advanced first and its new
    ''' value is written back to the caller's sMonth.
    ''' </summary>
    Public Function gf_RetrieveRecordPeriodChanged(ByRef inForm As Object, ByRef sFYear As String, ByRef sMonth As String, ByRef AccCode As String, Optional ByRef sRetType As String = "") As Boolean
        Dim RsRet As Data.DataSet
        Dim sSQL As String
        Dim ObjDataTable As Data.DataTable

        If sRetType = "NextPeriod" Then
            retrieveNextPeriod(inForm)
            sMonth = inForm.cmbPeriod.SelectedValue
        End If


        Try
            ' The month is compared numerically, so a caller's "03" matches a stored "3".
            sSQL = "select M_AccCode.AccCode, Trx_DoubleDeductNonTaxPD.FiscalYear,Trx_DoubleDeductNonTaxPD.FiscalMonth,Trx_DoubleDeductNonTaxPD.Amount FROM Trx_DoubleDeductNonTaxPD Inner Join M_AccCode On Trx_DoubleDeductNonTaxPD.AccCode = M_AccCode.AccCode WHERE Trx_DoubleDeductNonTaxPD.CompanyID ='" & gCompanyID & "' AND M_AccCode.CompanyID='" & gCompanyID & "' AND Trx_DoubleDeductNonTaxPD.FiscalYear ='" & EscapeQuotes(sFYear) & "' AND Trx_DoubleDeductNonTaxPD.AccCode='" & EscapeQuotes(AccCode) & "' AND CAST(Trx_DoubleDeductNonTaxPD.FiscalMonth as int)= '" & EscapeQuotes(sMonth) & "'"
            RsRet = gf_ExecuteDataset(sSQL)
            ObjDataTable = RsRet.Tables(0)


            If ObjDataTable.Rows.Count > 0 Then
                ' A found row sets all three combos and the amount. FormatNumber with 0 decimals
                ' rounds it to a whole number, for example 1234.6 becomes "1,235" where the
                ' regional settings group digits with commas.
                inForm.cmbItemDesc.SelectedValue = ObjDataTable.Rows(0).Item("AccCode")
                inForm.cmbFinancialYear.SelectedValue = ObjDataTable.Rows(0).Item("FiscalYear")
                inForm.cmbPeriod.SelectedValue = ObjDataTable.Rows(0).Item("FiscalMonth")
                inForm.txtAmount.Text = FormatNumber(ObjDataTable.Rows(0).Item("Amount"), 0)
            Else
                ' With no stored row, the amount box shows 0 and the combos keep their current
                ' selection.
                inForm.txtAmount.Text = 0
            End If
            ObjDataTable = Nothing
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
        End Try

    End Function
    ''' <summary>
    ''' Moves the period combo to the month after the highest month already stored for this item in
    ''' the current year, stopping at the year's last period.
    ''' </summary>
    Private Sub retrieveNextPeriod(ByRef inform As Object)
        Dim V_YearMaxPeriod, V_strMonth, V_strNewMonth As String
        Dim query As Object
        Dim RsRet As Data.DataSet

        Try

            'Set period as last period for calendar FY.
            V_YearMaxPeriod = retrieveMaxPeriod("")

            ' MAX over the int-cast month returns one row, with NULL when the item has no rows,
            ' and then the combo is left unchanged.
            query = "SELECT MAX(CAST(FiscalMonth AS int)) As MaxMonth FROM Trx_DoubleDeductNonTaxPD WHERE CompanyID ='" & gCompanyID & "' AND FiscalYear ='" & gCurrentYear & "' AND AccCode ='" & EscapeQuotes(inform.cmbItemDesc.SelectedValue) & "'"

            RsRet = gf_ExecuteDataset(query)

            V_strNewMonth = inform.cmbPeriod.SelectedValue
            With RsRet.Tables(0)
                If .Rows.Count > 0 Then

                    If IsDBNull(.Rows(0).Item("MaxMonth")) = False Then
                        V_strMonth = .Rows(0).Item("MaxMonth")
                        ' This compares the converted month string with retrieveMaxPeriod's
                        ' result. For example, with a last period of "12", a stored maximum of 5
                        ' selects 6, and a stored maximum of 12 stays on 12.
                        If V_strMonth <> V_YearMaxPeriod Then
                            V_strNewMonth = CInt(V_strMonth) + 1
                            inform.cmbPeriod.SelectedValue = V_strNewMonth
                        Else
                            inform.cmbPeriod.SelectedValue = V_strMonth
                        End If
                    End If
                End If
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the account code as text when a row exists for this code and month in the current
    ''' year. It returns an empty string when there is none, or when an error is reported.
    ''' </summary>
    Public Function gf_CheckAccCode(ByRef inForm As Object, ByRef AccCode As Integer, ByRef sMonth As String) As String

        Dim sSQL As String
        Dim RsRet As DataSet
        Dim ObjDataTable As Data.DataTable

        Try
            gf_CheckAccCode = ""

            ' NOLOCK lets the read proceed without waiting on locks held by concurrent writes.
            sSQL = "SELECT B.AccCode FROM Trx_DoubleDeductNonTaxPD A WITH (NOLOCK) " & _
                   "INNER JOIN M_AccCode B WITH (NOLOCK) ON A.AccCode = B.AccCode " & _
                   "WHERE A.CompanyID ='" & gCompanyID & "' AND B.CompanyID='" & gCompanyID & "' AND " & _
                   "      A.FiscalYear ='" & gCurrentYear & "' AND A.AccCode='" & AccCode & "' AND " & _
                   "      CAST(A.FiscalMonth as int)= '" & EscapeQuotes(sMonth) & "'"

            RsRet = gf_ExecuteDataset(sSQL)
            ObjDataTable = RsRet.Tables(0)
            If ObjDataTable.Rows.Count > 0 Then
                gf_CheckAccCode = ObjDataTable.Rows(0).Item("AccCode")
            End If

            ObjDataTable = Nothing

        Catch ex As Exception
            gf_CheckAccCode = ""
            gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Function

    ''' <summary>
    ''' Finds the account by the typed description instead of its code, limited to group "C" and the
    ''' selected period of the current year. It returns 0 when nothing matches or an error occurs.
    ''' </summary>
    Public Function gf_CheckAccCodeChanged(ByRef inForm As Object) As Integer
        Dim RsRet As Data.DataSet
        Dim sSQL, sDescription As String
        Dim ObjDataTable As Data.DataTable

        Try
            gf_CheckAccCodeChanged = 0
            RsRet = New Data.DataSet

            'Escape single quotes in the description, e.g. non-resident's investment
            sDescription = inForm.cmbItemDesc.Text
            sDescription = sDescription.Replace("'", "''")

            sSQL = "SELECT B.AccCode FROM Trx_DoubleDeductNonTaxPD A WITH (NOLOCK) " & _
                   "INNER JOIN M_AccCode B WITH (NOLOCK) ON A.AccCode = B.AccCode " & _
                   "WHERE A.CompanyID ='" & gCompanyID & "' AND B.CompanyID='" & gCompanyID & "' AND " & _
                   "      A.FiscalYear ='" & gCurrentYear & "' AND CAST(A.FiscalMonth as int) = '" & EscapeQuotes(inForm.cmbPeriod.SelectedValue) & "' AND " & _
                   "      B.Description='" & sDescription & "' AND B.GroupType='C'"
            RsRet = gf_ExecuteDataset(sSQL)
            ObjDataTable = RsRet.Tables(0)
            If ObjDataTable.Rows.Count > 0 Then
                gf_CheckAccCodeChanged = ObjDataTable.Rows(0).Item("AccCode")
            End If

            ObjDataTable = Nothing

        Catch ex As Exception
            gf_CheckAccCodeChanged = 0
            gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Function
    ''' <summary>
    ''' Returns the account description for a code and month in the current year, or an empty
    ''' string. Unlike the other lookups it also joins on CompanyID, and it swallows errors without
    ''' reporting them.
    ''' </summary>
    Private Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, ByRef sFiscalMonth As String) As String
        'Check whether the record enter by the user is exist in the 2 table

        Dim sSQL As String
        Try
            gf_RetrieveRecord = ""
            Dim RsRet As New Data.DataSet

            sSQL = "SELECT Description FROM Trx_DoubleDeductNonTaxPD A WITH (NOLOCK) " & _
                   "INNER JOIN M_AccCode B WITH (NOLOCK) ON " & _
                   "     A.AccCode = B.AccCode And A.CompanyID = B.CompanyID " & _
                   "WHERE A.CompanyID = '" & gCompanyID & "' AND A.AccCode = '" & EscapeQuotes(sFinCode) & "' AND " & _
                   "      FiscalYear = '" & gCurrentYear & "' AND CAST(FiscalMonth AS INT) = '" & EscapeQuotes(sFiscalMonth) & "' "

            RsRet = gf_ExecuteDataset(sSQL)
            With RsRet
                ' Checking Tables.Count guards against a result that has no table before Tables(0)
                ' is read.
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
    ''' True checks the save permission and False checks the delete permission, both under the
    ''' "SingleIncomeExp" form key for the current UserGroupId. An exception returns False.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean
        'Created: 30 December 2003
        'Purpose: Validate the user's security

        Try
            gf_ValidateUserSecurities = True
            If blnIsSave = True Then 'For Save Form
                gf_ValidateUserSecurities = gf_ValidateAllowSaveForm("SingleIncomeExp", UserGroupId)
            Else
                gf_ValidateUserSecurities = gf_ValidateAllowDeleteForm("SingleIncomeExp", UserGroupId)
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False
        End Try
    End Function

    ''' <summary>
    ''' Doubles each single quote so the value stays inside a quoted SQL literal, for example a'b
    ''' becomes a''b. Convert.ToString turns Nothing and DBNull into an empty string, so combo
    ''' values that are unset do not throw here.
    ''' </summary>
    Private Function EscapeQuotes(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function

End Class
