Imports System.Data.SqlClient
Imports System.Windows.Forms

''' <summary>
''' Data-access class behind the Trx_NonDeductibleExpensesPD form: it fills the form's grid and
''' combos, loads one expense row into the edit controls, saves and deletes rows through stored
''' procedures, and writes an audit entry before each save or delete. The parameterless overrides
''' have no body; the form works through the overloads that take the form instance.
''' </summary>
Public Class clsNonDeductibleExpensesPD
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
    ''' Fills the form in four queries. The grid gets the current company's expense rows for
    ''' gCurrentYear; cmbYear gets all years; cmbItemDesc gets the accounts in group B-1; cmbPeriod
    ''' gets the months of the current year. Each query is filtered by gCompanyID.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef inForm As Trx_NonDeductibleExpensesPD) As Boolean

        Dim DsDescription As DataSet
        Dim sSql As String

        ' FiscalMonth is cast to int for both the filter and the sort, so period 10 sorts after 9
        ' and not after 1. Rows whose month casts to 99 are left out of the grid.
        sSql = "SELECT B.Description, A.* FROM Trx_NonDeductableExpensesPD A WITH (NOLOCK) INNER JOIN M_AccCode B WITH (NOLOCK) ON A.AccCode = B.AccCode " & _
               "WHERE A.CompanyID = '" & gCompanyID & "' AND B.CompanyID='" & gCompanyID & "' AND " & _
               "      CAST(A.FiscalMonth as int)<> '99' AND A.FiscalYear = '" & gCurrentYear & "' " & _
               "ORDER BY CAST(A.FiscalMonth AS INT)"

        DsDescription = gf_ExecuteDataset(sSql)

        inForm.dgNonDeductibleExpenses.DataSource = DsDescription.Tables(0)
        inForm.dgNonDeductibleExpenses.Refresh()

        With inForm.dgNonDeductibleExpenses
            ' These columns are still bound and remain in the table, but they are hidden from the
            ' user; the indexed lookups below fail if any of these column names disappears from
            ' the query.
            .Columns("CompanyID").Visible = False
            .Columns("AccCode").Visible = False
            .Columns("FiscalYear").Visible = False
            .Columns("DeductFromAggregate").Visible = False
            .Columns("OffsetNonBusinessIncome").Visible = False
            .Columns("Description").HeaderText = "Description"
            .Columns("FiscalMonth").HeaderText = "Period"

            ' FiscalYear is hidden, yet it is given display index 0, so the first visible columns
            ' are Period followed by Description.
            .Columns("FiscalYear").DisplayIndex = 0
            .Columns("FiscalMonth").DisplayIndex = 1
            .Columns("Description").DisplayIndex = 2
        End With

        DsDescription.Dispose()


        'Retrieve Business Year
        DsDescription = gf_ExecuteDataset("Select FiscalYear From M_Year Where CompanyID ='" & gCompanyID & "'")

        'Add the values onto the cmbYear
        With inForm.cmbYear
            ' DropDownList lets the user pick only years that exist in M_Year. SelectedValue is
            ' assigned after DataSource so that gCurrentYear can match a bound row.
            .DropDownStyle = ComboBoxStyle.DropDownList
            .DataSource = DsDescription.Tables(0)
            .DisplayMember = DsDescription.Tables(0).Columns(0).ToString
            .ValueMember = DsDescription.Tables(0).Columns(0).ToString
            .SelectedValue = gCurrentYear
        End With
        DsDescription.Dispose()


        DsDescription = gf_ExecuteDataset("select AccCode, Description from M_AccCode Where CompanyID ='" & gCompanyID & "' AND GroupType = 'B-1'  ORDER BY Description")

        With inForm.cmbItemDesc
            ' Unlike the other two combos, this is DropDown, so the user can type a description
            ' that is not in M_AccCode. gf_CheckAccCodeChanged and gf_SaveRecord handle such a
            ' typed name as a new account.
            .DropDownStyle = ComboBoxStyle.DropDown
            .DataSource = DsDescription.Tables(0)
            .DisplayMember = DsDescription.Tables(0).Columns(1).ToString
            .ValueMember = DsDescription.Tables(0).Columns(0).ToString
        End With
        DsDescription.Dispose()

        ' Months are ordered numerically for the same reason as the grid query, and only periods
        ' of the current year are offered.
        DsDescription = gf_ExecuteDataset("Select FiscalMonth From M_Period Where CompanyID ='" & gCompanyID & "' AND FiscalYear ='" & gCurrentYear & "'Order by CAST(FiscalMonth AS int)")

        With inForm.cmbPeriod
            .DropDownStyle = ComboBoxStyle.DropDownList
            .DataSource = DsDescription.Tables(0)
            .DisplayMember = DsDescription.Tables(0).Columns(0).ToString
            .ValueMember = DsDescription.Tables(0).Columns(0).ToString
        End With

        ' In YEAR mode the period is not chosen by the user. The combo and its label are hidden,
        ' and the combo text is set to the value from clsExtended.retrieveMaxPeriod, so saves and
        ' lookups still have a month.
        If gTransactionYearType = "YEAR" Then
            inForm.cmbPeriod.Visible = False
            inForm.lblPeriod.Visible = False
            inForm.cmbPeriod.Text = clsExtended.retrieveMaxPeriod()

        Else
            inForm.cmbPeriod.Visible = True
            inForm.lblPeriod.Visible = True
        End If


    End Function

    ''' <summary>
    ''' Loads the row for one account and month into the edit controls. When sRetType is
    ''' "NextPeriod" the period combo is advanced first, and because sMonth is ByRef the caller also
    ''' receives the new month. Any exception is swallowed without a message.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef inForm As Trx_NonDeductibleExpensesPD, ByRef AccCode As Integer, ByRef sMonth As String, Optional ByRef sRetType As String = "") As Boolean

        Dim DsIncome As DataSet
        Dim sSql As String

        Try

            If sRetType = "NextPeriod" Then

                Call retrieveNextPeriod(inForm)

                'reset sMonth
                sMonth = CType(inForm.cmbPeriod.SelectedValue, String)

            End If


            ' The int cast on FiscalMonth is compared with the quoted sMonth. For example, a
            ' stored "03" matches sMonth "3", because SQL Server converts the string side to int.
            sSql = "SELECT B.AccCode, A.FiscalYear, A.FiscalMonth, A.Amount, A.DeductFromAggregate, OffsetNonBusinessIncome " & _
                   "FROM Trx_NonDeductableExpensesPD A WITH (NOLOCK) INNER JOIN M_AccCode B WITH (NOLOCK) ON A.AccCode = B.AccCode " & _
                   "WHERE A.CompanyID ='" & gCompanyID & "' AND B.CompanyID='" & gCompanyID & "' AND " & _
                   "      A.FiscalYear ='" & gCurrentYear & "' AND A.AccCode='" & AccCode & "' AND " & _
                   "      CAST(A.FiscalMonth as int)= '" & sMonth & "'"


            DsIncome = gf_ExecuteDataset(sSql)

            With DsIncome
                If .Tables.Count > 0 Then
                    Dim DtIncome As DataTable
                    DtIncome = .Tables(0)

                    If DtIncome.Rows.Count > 0 Then
                        ' Setting SelectedValue on the three combos moves their selection to the
                        ' stored row. Year and period are therefore driven by the record and not
                        ' left at the user's prior choice.
                        inForm.cmbItemDesc.SelectedValue = DtIncome.Rows(0).Item("AccCode")
                        inForm.cmbYear.SelectedValue = DtIncome.Rows(0).Item("FiscalYear")
                        inForm.cmbPeriod.SelectedValue = DtIncome.Rows(0).Item("FiscalMonth")
                        inForm.txtAmount1.Text = DtIncome.Rows(0).Item("Amount")
                        inForm.chkDeductAggregateIncome.Checked = DtIncome.Rows(0).Item("DeductFromAggregate")
                        inForm.chkOffset.Checked = DtIncome.Rows(0).Item("OffsetNonBusinessIncome")

                        ' txtAmount2 mirrors txtAmount1 only when one of the two flags is set. For
                        ' example, Amount 500 with Offset checked shows 500 in both boxes, and
                        ' with neither flag checked the second box shows 0.
                        If inForm.chkDeductAggregateIncome.Checked Or inForm.chkOffset.Checked Then
                            inForm.txtAmount2.Text = inForm.txtAmount1.Text
                        Else
                            inForm.txtAmount2.Text = 0
                        End If

                    Else
                        ' When no row exists for this account and month, the amount, both flags
                        ' and the second amount are reset. The form then shows a blank entry and
                        ' not values left over from the previous record.
                        inForm.txtAmount1.Text = 0
                        inForm.chkDeductAggregateIncome.Checked = False
                        inForm.chkOffset.Checked = False
                        inForm.txtAmount2.Text = 0
                    End If
                    DtIncome = Nothing
                End If

            End With
            DsIncome = Nothing


        Catch ex As Exception
        End Try

    End Function

    ''' <summary>
    ''' Saving runs in two stages. First the account is updated or inserted in M_AccCode; then any
    ''' existing expense row for the account, period and year is deleted and a fresh row is
    ''' inserted, so an update is really delete-then-insert. AccCode "0" marks an account that has
    ''' no code yet.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef inForm As Trx_NonDeductibleExpensesPD, ByRef AccCode As String) As Boolean

        Dim DsDescription As DataSet
        Dim sparam1 As SqlParameter
        Dim sparam2 As SqlParameter
        Dim sparam3 As SqlParameter
        Dim sparam4 As SqlParameter
        Dim sparam5 As SqlParameter
        Dim sparam6 As SqlParameter
        Dim sparam7 As SqlParameter
        Dim sparam8 As SqlParameter
        Dim sparam9 As SqlParameter
        Dim sparam10 As SqlParameter
        Dim sparam11 As SqlParameter

        Dim strProc As String
        Dim strPrevious As String = ""
        Dim strCurrent As String = ""

        ' Two separate @CompanyID parameters are built: sparam2 for the M_AccCode and delete
        ' calls, and sparam10 for the final insert. A parameter object is not shared between those
        ' command calls.
        sparam2 = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
        sparam4 = New SqlParameter("@Description", SqlDbType.NVarChar, 100)
        sparam5 = New SqlParameter("@GroupType", SqlDbType.NVarChar, 20)
        sparam3 = New SqlParameter("@AccCodeRtn", SqlDbType.Int)

        sparam10 = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
        sparam6 = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
        sparam7 = New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
        sparam8 = New SqlParameter("@DeductFromAggregate", SqlDbType.NVarChar, 20)
        sparam11 = New SqlParameter("@OffsetNonBusinessIncome", SqlDbType.Bit)
        sparam9 = New SqlParameter("@Amount", SqlDbType.NVarChar, 20)
        sparam1 = New SqlParameter("@AccCode", SqlDbType.Int, 20)

        ' Whether the account already exists decides the procedure. An existing code is updated in
        ' place; otherwise the insert procedure runs and returns the new code through the output
        ' parameter @AccCodeRtn.
        DsDescription = gf_ExecuteDataset("Select * From M_AccCode Where CompanyID ='" & gCompanyID & "' AND AccCode ='" & AccCode & "'")
        'Insert/Update the M_AccCode folder

        If DsDescription.Tables(0).Rows.Count > 0 Then
            strProc = "Finproc_M_AccCodeUpdate"
            'Update Mode
            sparam1.Value = AccCode
            AccCode = AccCode
        Else
            strProc = "Finproc_M_AccCodeInsert"
            sparam3.Direction = ParameterDirection.Output
            sparam1.Value = "0"
        End If

        sparam2.Value = gCompanyID
        sparam4.Value = inForm.cmbItemDesc.Text
        sparam5.Value = "B-1"


        ' The output parameter is passed only when AccCode is "0", because only the insert path
        ' gives it a value that later steps read.
        gf_ExecuteStoredProcedure(CommandType.StoredProcedure, strProc, sparam2, sparam4, sparam5, sparam1, IIf(AccCode = "0", sparam3, Nothing))

        'Insert/Update the trx folder depends on accCode
        DsDescription.Dispose()

        DsDescription = gf_ExecuteDataset("Select * From Trx_NonDeductableExpensesPD Where CompanyID ='" & gCompanyID & "' AND AccCode ='" & AccCode & "' AND " & _
                                     "CAST(FiscalMonth as int)= '" & inForm.cmbPeriod.SelectedValue & "' AND FiscalYear ='" & inForm.cmbYear.SelectedValue & "'")
        If DsDescription.Tables(0).Rows.Count > 0 Then
            Try
                strProc = "Finproc_Trx_NonDeductableExpensesPDDelete"

                ' For a new account the code comes from the output parameter filled by the insert
                ' procedure. For an existing account it comes from the caller's string.
                If AccCode = "0" Then
                    sparam1.Value = sparam3.Value
                Else
                    sparam1.Value = CInt(AccCode)
                End If


                '<--------- GET PREVIOUS STATE -------->

                strPrevious = gf_RetrieveRecord(sparam1.Value, inForm.cmbPeriod.SelectedValue)

                '<-------------------------------------->

                strCurrent = "Update"

                ' The delete targets the year selected in cmbYear, while the insert further down
                ' writes gCurrentYear. Both match only when the combo shows the current year.
                sparam2.Value = gCompanyID
                sparam6.Value = inForm.cmbYear.SelectedValue
                sparam7.Value = inForm.cmbPeriod.SelectedValue


                'Perform Update/Delete
                gf_ExecuteStoredProcedure(CommandType.StoredProcedure, strProc, sparam2, sparam6, sparam7, sparam1)

            Catch ex As Exception
                ' An error during delete is reported, and the method still goes on to the audit
                ' and insert steps.
                gclsError.gf_ErrorHandler(ex)
            End Try
        Else

            '<----INSERT ACTION AUDIT -------->

            strCurrent = "Insert"

            '<---------------------------------------------->


        End If

        '<---------- INSERT ACTION AUDIT ------------->

        If gf_AuditTrialInsert(inForm.Name, "", "", "", "", "", "", sparam4.Value, "", "", sparam6.Value, sparam7.Value, "", strCurrent, False) = False Then
            Return False
        End If

        '<---------------------------------------->

        strProc = "Finproc_Trx_NonDeductableExpensesPDInsert"

        ' The code is resolved again because the delete branch may not have run. For a new account
        ' this is the first place sparam1 takes the returned code.
        If AccCode = "0" Then
            sparam1.Value = sparam3.Value
        Else
            sparam1.Value = CInt(AccCode)
        End If

        sparam10.Value = gCompanyID
        sparam6.Value = gCurrentYear
        sparam7.Value = inForm.cmbPeriod.SelectedValue
        sparam9.Value = IsDBNumberNull(inForm.txtAmount1.Text)
        sparam8.Value = inForm.chkDeductAggregateIncome.Checked
        sparam11.Value = inForm.chkOffset.Checked

        'Perform Insert
        gf_ExecuteStoredProcedure(CommandType.StoredProcedure, strProc, sparam10, sparam6, sparam7, sparam1, sparam9, sparam8, sparam11)


    End Function

    ''' <summary>
    ''' Deletes the row named by the selected account, year and period. The description is fetched
    ''' first so the audit entry can record what was removed, and the delete runs only after the
    ''' audit write succeeds.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef inForm As Trx_NonDeductibleExpensesPD) As Boolean
        Dim sParam1 As SqlParameter
        Dim sParam2 As SqlParameter
        Dim sParam3 As SqlParameter
        Dim sParam4 As SqlParameter
        Dim strProc As String
        Dim strPrevious As String
        Try
            strPrevious = ""

            sParam1 = New SqlParameter("@AccCode", SqlDbType.Int)
            sParam2 = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            sParam4 = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            sParam3 = New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)

            strProc = "Finproc_Trx_NonDeductableExpensesPDDelete"

            ' The key comes from the combos' bound values and not from their text, so a
            ' description typed into cmbItemDesc and not selected from the list gives no matching
            ' AccCode.
            sParam1.Value = inForm.cmbItemDesc.SelectedValue
            sParam2.Value = gCompanyID
            sParam4.Value = inForm.cmbYear.SelectedValue
            sParam3.Value = inForm.cmbPeriod.SelectedValue

            '<-----GET PREVIOUS RECORD ---->

            strPrevious = gf_RetrieveRecord(sParam1.Value, sParam3.Value)

            '<------------------------------->

            '<----INSERT AUDIT TRAIL----->

            If gf_AuditTrialInsert(inForm.Name, "", "", "", "", "", "", strPrevious, "", "", gCurrentYear, sParam3.Value, "", "Delete", False) = False Then
                Return False
            End If

            '<------------------------->

            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, strProc, sParam2, sParam4, sParam3, sParam1)

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns True unless a rule fails; the first failing rule marks its control and stops. The
    ''' rules are: a description is required, and Offset and Deduct From Aggregate cannot both be
    ''' checked.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef inForm As Trx_NonDeductibleExpensesPD) As Boolean
        Try
            gf_Validate = True
            ' Clearing first removes error marks left by an earlier validation, so only the
            ' current failure is shown.
            mdiMain.ErrorProvider.Clear()

            With inForm


                If .cmbItemDesc.Text = "" Then
                    mdiMain.ErrorProvider.SetError(.cmbItemDesc, clsError.resourcesError.GetString("FinanceLeaveItemDesc"))
                    gf_Validate = False
                    Exit Function
                End If

                ' Both checkboxes get the same message, so the user sees which pair conflicts.
                If inForm.chkOffset.Checked And inForm.chkDeductAggregateIncome.Checked Then
                    mdiMain.ErrorProvider.SetError(inForm.chkOffset, clsError.resourcesError.GetString("InvalidOffsetDeduct"))
                    mdiMain.ErrorProvider.SetError(inForm.chkDeductAggregateIncome, clsError.resourcesError.GetString("InvalidOffsetDeduct"))
                    gf_Validate = False
                    Exit Function
                End If


            End With

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Function

    ''' <summary>
    ''' Moves the period combo to the month after the highest month already saved for the selected
    ''' account in the current year. It stays on that highest month once it equals
    ''' clsExtended.retrieveMaxPeriod.
    ''' </summary>
    Private Sub retrieveNextPeriod(ByRef inform As Trx_NonDeductibleExpensesPD)
        Dim ds As DataSet
        Dim sMaxPeriod As String
        Dim sMaxMonth As String
        Dim iNextMonth As String

        Dim sql As Object
        Try


            sMaxPeriod = clsExtended.retrieveMaxPeriod()

            ' MAX returns a single row holding NULL when the account has no rows this year. That
            ' NULL case is why the DBNull check below is needed.
            sql = "SELECT MAX(CAST(FiscalMonth AS int)) As MaxMonth FROM Trx_NonDeductableExpensesPD" & _
                  " WHERE CompanyID ='" & gCompanyID & "' AND FiscalYear ='" & gCurrentYear & _
                  "' AND AccCode ='" & inform.cmbItemDesc.SelectedValue & "'"

            ds = gf_ExecuteDataset(sql)

            ' The current selection is the default, so when no month exists yet the combo stays
            ' where the user left it.
            iNextMonth = inform.cmbPeriod.SelectedValue

            With ds.Tables(0)
                If .Rows.Count > 0 Then

                    If IsDBNull(.Rows(0)("MaxMonth")) = False Then
                        sMaxMonth = .Rows(0)("MaxMonth")

                        ' The check is a text comparison against the max period. For example, a
                        ' saved maximum of 4 with a max period of 12 selects 5, while a saved
                        ' maximum of 12 keeps 12 selected.
                        If sMaxMonth <> sMaxPeriod Then
                            iNextMonth = CType(sMaxMonth, Integer) + 1

                            inform.cmbPeriod.SelectedValue = iNextMonth

                        Else
                            inform.cmbPeriod.SelectedValue = sMaxMonth

                        End If

                    End If

                End If

            End With

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
        End Try


    End Sub

    ''' <summary>
    ''' Returns the account code as text when an expense row exists for that account in the current
    ''' year and the given month. It returns an empty string when no row exists or the query fails.
    ''' </summary>
    Public Function gf_CheckAccCode(ByRef inForm As Trx_NonDeductibleExpensesPD, ByRef AccCode As Integer, ByRef sMonth As String) As String

        Dim DsIncome As DataSet
        Dim sSql As String

        Try
            gf_CheckAccCode = ""

            sSql = "SELECT B.AccCode FROM Trx_NonDeductableExpensesPD A WITH (NOLOCK) INNER JOIN M_AccCode B WITH (NOLOCK) ON A.AccCode = B.AccCode " & _
                   "WHERE A.CompanyID ='" & gCompanyID & "' AND B.CompanyID='" & gCompanyID & "' AND " & _
                   "      A.FiscalYear ='" & gCurrentYear & "' AND A.AccCode='" & AccCode & "' AND " & _
                   "      CAST(A.FiscalMonth as int)= '" & sMonth & "'"

            DsIncome = gf_ExecuteDataset(sSql)

            With DsIncome.Tables(0)

                If .Rows.Count > 0 Then
                    gf_CheckAccCode = .Rows(0).Item("AccCode")
                End If

            End With
            DsIncome = Nothing


        Catch ex As Exception

            gf_CheckAccCode = ""
        End Try
    End Function

    ''' <summary>
    ''' Looks up a B-1 account by the description typed in cmbItemDesc that already has a row for
    ''' the selected period in the current year. It returns that code, "0" when none matches, or an
    ''' empty string on error.
    ''' </summary>
    Public Function gf_CheckAccCodeChanged(ByRef inForm As Trx_NonDeductibleExpensesPD) As String

        Dim DsIncome As DataSet
        Dim sSql As String
        Dim sTextValue As String

        Try

            sTextValue = ""

            gf_CheckAccCodeChanged = ""

            'FIX THE QUOTES PROBLEMS IN SQL STRING FOR DESCRIPTION TEXT...

            sTextValue = inForm.cmbItemDesc.Text

            ' Doubling single quotes keeps a typed apostrophe inside the SQL literal. For example,
            ' Director's fees becomes Director''s fees in the query text.
            sTextValue = sTextValue.Replace("'", "''")

            sSql = "SELECT B.AccCode FROM Trx_NonDeductableExpensesPD A WITH (NOLOCK) INNER JOIN M_AccCode B WITH (NOLOCK) ON A.AccCode = B.AccCode " & _
                   "WHERE A.CompanyID ='" & gCompanyID & "' AND B.CompanyID='" & gCompanyID & "' AND " & _
                   "      A.FiscalYear ='" & gCurrentYear & "' AND " & _
                   "      CAST(A.FiscalMonth as int) = '" & inForm.cmbPeriod.SelectedValue & "' AND " & _
                   "B.GroupType='B-1' AND " & _
                   "      B.Description='" & sTextValue & "'"

            DsIncome = gf_ExecuteDataset(sSql)

            With DsIncome.Tables(0)

                If .Rows.Count > 0 Then
                    gf_CheckAccCodeChanged = .Rows(0).Item("AccCode")
                Else

                    gf_CheckAccCodeChanged = "0"

                End If

            End With
            DsIncome = Nothing


        Catch ex As Exception

            gf_CheckAccCodeChanged = ""
        End Try
    End Function


    ''' <summary>
    ''' Returns the account description of an existing expense row for the audit trail, or an empty
    ''' string when there is no such row or the query fails. Unlike the other lookups, it joins the
    ''' two tables on CompanyID as well as AccCode.
    ''' </summary>
    Private Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, ByRef sFiscalMonth As String) As String
        Dim ds As DataSet
        Dim strSql As String

        Try
            gf_RetrieveRecord = ""

            ds = New DataSet

            strSql = "SELECT Description FROM Trx_NonDeductableExpensesPD A WITH (NOLOCK) INNER JOIN M_AccCode B WITH (NOLOCK) ON " & _
                     "     A.AccCode = B.AccCode And A.CompanyID = B.CompanyID " & _
                     "WHERE A.CompanyID = '" & gCompanyID & "' AND A.AccCode = '" & sFinCode & "' AND " & _
                     "      FiscalYear = '" & gCurrentYear & "' AND CAST(FiscalMonth AS INT) = '" & sFiscalMonth & "' "

            ds = gf_ExecuteDataset(strSql)

            With ds
                If .Tables.Count > 0 Then
                    Dim dt As DataTable
                    dt = .Tables(0)

                    If dt.Rows.Count > 0 Then
                        gf_RetrieveRecord = dt.Rows(0)("Description")
                    End If
                    dt = Nothing
                End If

            End With

        Catch ex As Exception
            gf_RetrieveRecord = ""
        End Try
    End Function

    ''' <summary>
    ''' Checks the user group's rights under the key "SingleIncomeExp": the save right when
    ''' blnIsSave is True, otherwise the delete right. An exception is reported without stopping the
    ''' form and counts as no permission.
    ''' </summary>
    Public Overloads Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean

        Try

            gf_ValidateUserSecurities = True

            'Validate whether allow to save form
            If blnIsSave Then
                Return gf_ValidateAllowSaveForm("SingleIncomeExp", UserGroupId)
            Else
                Return gf_ValidateAllowDeleteForm("SingleIncomeExp", UserGroupId)
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False
        End Try
    End Function


End Class
