' Manages accounts-receivable non-deductible expense transactions for the current company and
' fiscal year. It lists them in a summary grid, fills the entry lookups, validates an entry, and
' saves it through insert or update stored procedures after writing an audit trail row. It also
' loads a record back into the form controls, deletes a record, and reads and writes the company's
' default percentage offset in M_AR_Profile. The form is expected to call gf_Validate before
' gf_SaveRecord. An empty sFinCode means a new record throughout, and every query is scoped by the
' shared globals gCompanyID and gCurrentYear. The offset, aggregate-income and partial-allowable
' flags are exclusive, and save and retrieve apply the same rule for which offset fields survive.
Imports System.Collections.Generic
Imports System.Data.SqlClient
Imports DrateTix

''' <summary>
''' Form-facing data class for one transaction type. Each overload takes the form's controls by
''' reference and reads or fills them directly, so callers pass the live controls rather than
''' values.
''' </summary>
Public Class clsTrxARNonDeductExpensesPD
    Inherits clsData

    Public Overrides Function gf_DeleteRecord() As Boolean

    End Function

    ' Load Summary of Records
    Public Overrides Function gf_IntializeForm() As Boolean

    End Function

    ' Retrieve Existing Record
    Public Overrides Function gf_RetrieveRecord() As System.Data.DataSet

    End Function

    Public Overrides Function gf_SaveRecord() As Boolean

    End Function

    Public Overrides Function gf_Validate() As Boolean

    End Function

    ' Load Summary of Records
    Public Overloads Function gf_IntializeForm(ByRef dgvSummary As DrateTix.FMerge_DataGridView_Ext, _
        ByRef txtYear As DrateTix.FMerge_TextBox, _
        ByRef cboPeriod As DrateTix.FMerge_LookUp, _
        ByRef lblPeriod As System.Windows.Forms.Label, _
        ByRef cboItem As DrateTix.FMerge_LookUp, _
        ByRef cboBizSource As DrateTix.FMerge_LookUp, _
        ByRef cboLocation As DrateTix.FMerge_LookUp, _
        ByRef cboDepartment As DrateTix.FMerge_LookUp, _
        ByRef cboBizIncome As DrateTix.FMerge_LookUp) As Boolean

        Dim ds As DataSet
        Dim sSQL As String

        ' Builds the summary grid first, then fills the period and lookup controls. An exception
        ' anywhere goes to the shared error handler, and any controls after the failing step stay
        ' unfilled.
        Try
            ' Populate summary grid
            sSQL = "SELECT Fin_AR_NonDeductExpPD_Code, B.Code, B.Description, C.Description AS BizSource, " & _
                        "D.Description AS Location, " & _
                        "       E.Description AS Department, FiscalMonth " & _
                        "FROM Trx_AR_NonDeductableExpensesPD A WITH (NOLOCK) " & _
                        "INNER JOIN M_AR_AccCode B WITH (NOLOCK) ON " & _
                        "     A.Fin_AR_AccCode = B.Fin_AR_AccCode " & _
                        "     INNER JOIN M_AR_BizSource C WITH (NOLOCK) ON A.Fin_AR_BizSource_Code = C.Fin_AR_BizSource_Code " & _
                        "     INNER JOIN M_AR_Location D WITH (NOLOCK) ON A.Fin_AR_Location_Code = D.Fin_AR_Location_Code " & _
                        "     INNER JOIN M_AR_Department E WITH (NOLOCK) ON A.Fin_AR_Department_Code = E.Fin_AR_Department_Code " & _
                        "WHERE A.CompanyID = @CompanyID AND FiscalYear = @FiscalYear " & _
                        "ORDER BY CAST(FiscalMonth AS int), B.Code " & _
                        vbTab & " "

            ' Company and year come from the globals, so the grid only ever shows rows for the
            ' year currently selected in the application.
            ds = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, sSQL, _
                                    gf_CreateParameter("@CompanyID", SqlDbType.Int, gCompanyID), _
                                    gf_CreateParameter("@FiscalYear", SqlDbType.NVarChar, gCurrentYear))

            ' The column setup below refers to columns by the aliases in the SELECT above.
            ' Renaming an alias there without changing it here would fail at run time.
            With dgvSummary.dgvData
                .DataSource = ds.Tables(0)
                .Refresh()
                ' The key column stays in the bound table so a selected row can still supply its
                ' record code, but the user does not see it.
                .Columns("Fin_AR_NonDeductExpPD_Code").Visible = False

                .Columns("Code").HeaderText = "Item Code"
                .Columns("Code").Width = 100
                .Columns("Description").HeaderText = "Item Description"
                .Columns("Description").Width = 300
                .Columns("BizSource").HeaderText = "Business Source"
                .Columns("BizSource").Width = 120
                .Columns("Location").HeaderText = "Location"
                .Columns("Location").Width = 120
                .Columns("Department").HeaderText = "Department"
                .Columns("Department").Width = 130
                .Columns("FiscalMonth").HeaderText = "Period"
                .Columns("FiscalMonth").Width = 70

            End With

            ' The period controls are set up from the year text box and the period label.
            ' Validation later relies on cboPeriod holding a FiscalMonth column.
            clsARExtended.gs_ARTranxInitializePeriod(txtYear, cboPeriod, lblPeriod)

            ' Fills business source, location and department lookups. Validation and save later
            ' read each code back through a column named after its own key.
            clsARExtended.gs_ARTranxInitializeBizLocDepart(cboBizSource, cboLocation, cboDepartment, True, True)

            ' The same account-lookup loader is used twice with different data types: expense
            ' items for cboItem, and non-business income accounts as candidates for the offset in
            ' cboBizIncome.
            clsARExtended.gs_ARTranxInitializeARAcc(cboItem, "NonDeductExpensesPD")
            clsARExtended.gs_ARTranxInitializeARAcc(cboBizIncome, "NonBusinessIncome")
        Catch ex As Exception
            ' True is passed to the error handler here, as in the other load and save paths.
            ' Validation paths pass False instead.
            Call gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Function

    ''' <summary>
    ''' Called when an item is picked or loaded. It copies the item's configured offset income
    ''' account from M_AR_AccCode into cboBizIncome. blnIsLoad decides whether the offset checkbox
    ''' is also forced to match, so during editing the user's own choice on the checkbox is kept.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef cboItem As DrateTix.FMerge_LookUp, _
    ByRef chkOffSet As System.Windows.Forms.CheckBox, _
    ByRef cboBizIncome As DrateTix.FMerge_LookUp, _
    ByRef blnIsLoad As Boolean) As Boolean

        Dim ds As DataSet
        Dim sSQL As String

        Try
            ' The result is set to True first so that every path returns True unless the Catch
            ' block runs, including when the item has no matching account row.
            gf_IntializeForm = True
            ' Populate Offset Non Biz Income
            ' The Offset Non Biz Income wil be tied up to the related Non Deduct 
            '   Exp Transaction
            ds = New DataSet
            ' Restricted to accounts of type NonDeductExpensesPD for this company, so an item code
            ' from another type or company yields no row and leaves both controls untouched.
            sSQL = "SELECT Fin_AR_Offset_AccCode FROM M_AR_AccCode WITH (NOLOCK) WHERE CompanyID = @CompanyID AND DataType = 'NonDeductExpensesPD' AND" & _
                "       Fin_AR_AccCode = @Fin_AR_AccCode"

            ds = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, sSQL, _
                                    gf_CreateParameter("@CompanyID", SqlDbType.Int, gCompanyID), _
                                    gf_CreateParameter("@Fin_AR_AccCode", SqlDbType.NVarChar, cboItem.Text("Fin_AR_AccCode")))

            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' A nonzero offset code marks the item as having an offset. Zero is
                            ' the value the save path writes when there is none.
                            If clsExtended.IsDBNumberNothing(.Rows(0)("Fin_AR_Offset_AccCode")) <> 0 Then
                                ' Only on load is the checkbox driven by the master data. For
                                ' example, an item with offset code 0 picked during editing clears
                                ' cboBizIncome but leaves a ticked chkOffSet ticked.
                                If blnIsLoad = True Then
                                    chkOffSet.Checked = True
                                End If
                                ' Selects the offset account in the combo by matching its
                                ' Fin_AR_AccCode column, which is the column the save path later
                                ' reads back.
                                cboBizIncome.ReturnID(clsExtended.IsDBStrNull(.Rows(0)("Fin_AR_Offset_AccCode")), "Fin_AR_AccCode")
                            Else
                                If blnIsLoad = True Then
                                    chkOffSet.Checked = False
                                End If
                                cboBizIncome.Text = ""
                            End If


                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            ' On error the checkbox and combo keep whatever state they had, and the caller
            ' receives False.
            Call gclsError.gf_ErrorHandler(ex, True)
            gf_IntializeForm = False
        End Try

    End Function

    ''' <summary>
    ''' Puts the company's default percentage offset into the number box. It starts from 0, so if
    ''' the profile lookup fails or returns no table, the box shows 0 formatted.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef txtNonDeductExpPercentageOffset As DrateTix.FMerge_NumberBox) As Boolean
        Dim numDefaultPercentage As Double
        Try
            numDefaultPercentage = 0
            ' The helper writes its result back through the ByRef argument. Its return value is
            ' not used here.
            gf_IntializeNonDeductExpPDPercentageOffSet(numDefaultPercentage)
            txtNonDeductExpPercentageOffset.Text = clsExtend.gf_NumBoxFormatNumber(numDefaultPercentage)

        Catch ex As Exception
            Call gclsError.gf_ErrorHandler(ex, True)
        End Try


    End Function

    ''' <summary>
    ''' Reads NonDeductExpPercentageOffset from the company's AR profile through the
    ''' Finproc_M_AR_ProfileSelect procedure, returning it through numPercentageAmt. When the
    ''' profile has no row, 5 is used. When the procedure returns no table, the caller's value is
    ''' left unchanged.
    ''' </summary>
    Public Function gf_IntializeNonDeductExpPDPercentageOffSet(ByRef numPercentageAmt As Double) As Boolean

        Dim ds As DataSet
        Dim prmCompanyID As SqlParameter
        Dim sSPName As String
        Try
            ' A fresh parameter is built on every call, so nothing carries over between calls.
            prmCompanyID = New SqlParameter("@CompanyID", SqlDbType.Int)
            sSPName = "Finproc_M_AR_ProfileSelect"
            ' Clear the old parameter value, and replace with new values
            prmCompanyID.Value = gCompanyID

            ds = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.StoredProcedure, _
                                    sSPName, prmCompanyID)

            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            With .Rows(0)
                                ' A null column value is passed through IsDBNumberNull, so the
                                ' result depends on that helper's handling of nulls rather than on
                                ' the fallback below.
                                numPercentageAmt = clsExtended.IsDBNumberNull(.Item("NonDeductExpPercentageOffset"))
                            End With
                        Else
                            ' The string "5" is converted to the Double 5 when assigned. This is
                            ' the default used only when the company has no profile row at all.
                            numPercentageAmt = "5"
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            ' Errors are reported here and swallowed, so callers see the ByRef value unchanged
            ' from what they passed in.
            Call gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Function

    ''' <summary>
    ''' Checks a full entry in a fixed order and stops at the first failure, with the error icon
    ''' placed on the offending control: profile exists, period, item, business
    ''' source/location/department, no duplicate record, at most one of the three option checkboxes,
    ''' offset income present, partial-allowable needing percentage, and percentage range. sFinCode
    ''' is the record being edited, or empty for a new one.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef ErrorProvider As System.Windows.Forms.ErrorProvider, _
            ByRef sFinCode As String, _
            ByRef cboPeriod As DrateTix.FMerge_LookUp, _
            ByRef cboItem As DrateTix.FMerge_LookUp, _
            ByRef cboBizSource As DrateTix.FMerge_LookUp, _
            ByRef cboLocation As DrateTix.FMerge_LookUp, _
            ByRef cboDepartment As DrateTix.FMerge_LookUp, _
            ByRef chkDeductAggregateIncome As System.Windows.Forms.CheckBox, _
            ByRef chkOffSet As System.Windows.Forms.CheckBox, _
            ByRef cboBizIncome As DrateTix.FMerge_LookUp, _
            ByRef chkUsePercentage As System.Windows.Forms.CheckBox, _
            ByRef txtNonDeductExpPercentageOffset As DrateTix.FMerge_NumberBox, _
            ByRef chkPartialAllowable As System.Windows.Forms.CheckBox) As Boolean
        Dim ds As DataSet
        Dim sSQL As String
        Dim intCount As Integer
        Try
            ' Set to True up front so that the Catch block is the only path that ends with False
            ' besides the explicit returns below.
            gf_Validate = True

            ' Clears icons from a previous attempt so only this attempt's failure is shown.
            ErrorProvider.Clear()

            ds = New DataSet
            intCount = 0

            ' Without an AR profile nothing else is checked. The error is shown as a message box
            ' rather than against a control.
            If clsExtended.gf_DetermineIsARProfileExists() = False Then
                gclsError.gf_ErrorHandler("NoARProfile", MessageBoxButtons.OK, MessageBoxIcon.Error, True)
                Return False
            End If

            ' The period is only required when the transaction year type is not "YEAR". In yearly
            ' mode an empty period is allowed through to the duplicate check and save.
            If gTransactionYearType <> "YEAR" Then
                If cboPeriod.Text.Trim = "" Then
                    ErrorProvider.SetError(cboPeriod, clsError.resourcesError.GetString("InvARPeriod"))
                    Return False
                End If
            End If

            If cboItem.Text.Trim = "" Then
                ErrorProvider.SetError(cboItem, clsError.resourcesError.GetString("InvalidIncomeExpenditureItem"))
                Return False
            End If

            ' The helper sets its own error icons, so only its result is checked here.
            If clsARExtended.gf_ARTranxValidatedBizLocDepart(ErrorProvider, cboBizSource, cboLocation, cboDepartment) = False Then
                Return False
            End If

            'MTDS3-44 Add validation
            Dim lstParams As New List(Of SqlParameter)
            ' The duplicate check uses the same six-part key that identifies a record elsewhere in
            ' this class: company, year, month, item, business source, location and department.
            sSQL = "SELECT * FROM Trx_AR_NonDeductableExpensesPD WITH (NOLOCK) WHERE CompanyID = @CompanyID AND FiscalYear = @FiscalYear AND" & _
                "       FiscalMonth = @FiscalMonth AND" & _
                "       Fin_AR_AccCode = @Fin_AR_AccCode AND" & _
                "       Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND" & _
                "       Fin_AR_Location_Code = @Fin_AR_Location_Code AND" & _
                "       Fin_AR_Department_Code = @Fin_AR_Department_Code"
            lstParams.Add(gf_CreateParameter("@CompanyID", SqlDbType.Int, gCompanyID))
            lstParams.Add(gf_CreateParameter("@FiscalYear", SqlDbType.NVarChar, gCurrentYear))
            lstParams.Add(gf_CreateParameter("@FiscalMonth", SqlDbType.NVarChar, cboPeriod.Text("FiscalMonth")))
            lstParams.Add(gf_CreateParameter("@Fin_AR_AccCode", SqlDbType.NVarChar, cboItem.Text("Fin_AR_AccCode")))
            lstParams.Add(gf_CreateParameter("@Fin_AR_BizSource_Code", SqlDbType.NVarChar, cboBizSource.Text("Fin_AR_BizSource_Code")))
            lstParams.Add(gf_CreateParameter("@Fin_AR_Location_Code", SqlDbType.NVarChar, cboLocation.Text("Fin_AR_Location_Code")))
            lstParams.Add(gf_CreateParameter("@Fin_AR_Department_Code", SqlDbType.NVarChar, cboDepartment.Text("Fin_AR_Department_Code")))
            ' When editing, the record's own row is excluded. Otherwise saving an unchanged record
            ' would always match itself and be reported as a duplicate. For a new record (empty
            ' sFinCode) any match counts.
            If sFinCode <> "" Then
                sSQL = sSQL & " AND Fin_AR_NonDeductExpPD_Code <> @Fin_AR_NonDeductExpPD_Code"
                lstParams.Add(gf_CreateParameter("@Fin_AR_NonDeductExpPD_Code", SqlDbType.NVarChar, sFinCode))
            End If

            ' The parameter list is passed as an array because its length depends on whether the
            ' exclusion clause was added.
            ds = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, sSQL, lstParams.ToArray())

            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        ' Any returned row is a clash. The error goes on every key control so the
                        ' user sees which combination is taken.
                        If .Rows.Count > 0 Then
                            ' The period icon is skipped in yearly mode because the period control
                            ' is not part of the user's choice there.
                            If gTransactionYearType <> "YEAR" Then ErrorProvider.SetError(cboPeriod, clsError.resourcesError.GetString("InvalidDuplicateRecords"))
                            ErrorProvider.SetError(cboItem, clsError.resourcesError.GetString("InvalidDuplicateRecords"))
                            ErrorProvider.SetError(cboBizSource, clsError.resourcesError.GetString("InvalidDuplicateRecords"))
                            ErrorProvider.SetError(cboLocation, clsError.resourcesError.GetString("InvalidDuplicateRecords"))
                            ErrorProvider.SetError(cboDepartment, clsError.resourcesError.GetString("InvalidDuplicateRecords"))
                            Return False
                        End If
                    End With
                End If
            End With

            ' Counts the ticked option flags. For example, offset and partial allowable both
            ' ticked gives 2, which is rejected.
            intCount = 0
            If chkOffSet.Checked = True Then
                intCount += 1
            End If
            If chkDeductAggregateIncome.Checked = True Then
                intCount += 1
            End If
            If chkPartialAllowable.Checked = True Then
                intCount += 1
            End If


            ' Offset, deduct-aggregate-income and partial-allowable are exclusive. The save path's
            ' branching on chkOffSet assumes at most one of them is set.
            If intCount > 1 Then


                ErrorProvider.SetError(chkPartialAllowable, clsError.resourcesError.GetString("InvalidOneCheckBoxOnly"))
                ErrorProvider.SetError(chkOffSet, clsError.resourcesError.GetString("InvalidOneCheckBoxOnly"))

                ErrorProvider.SetError(chkDeductAggregateIncome, clsError.resourcesError.GetString("InvalidOneCheckBoxOnly"))
                Return False
            End If


            ' An offset without an income account would save an account code from an empty
            ' selection, so it is rejected here.
            If chkOffSet.Checked = True Then
                If cboBizIncome.Text.Trim = "" Then
                    ErrorProvider.SetError(cboBizIncome, clsError.resourcesError.GetString("InvalidOffsetNonBizIncomeCode"))
                    Return False
                End If

            End If

            ' Partial allowable is only accepted together with the use-percentage option.
            If chkPartialAllowable.Checked = True Then
                If chkUsePercentage.Checked = False Then
                    ErrorProvider.SetError(chkUsePercentage, clsError.resourcesError.GetString("InvalidUsePercentage"))
                    Return False
                End If
            End If


            ' The percentage is only range-checked when it will be used. With the box unticked any
            ' text in it passes.
            If chkUsePercentage.Checked = True Then
                ' The nested overload clears the error provider again. No earlier error is lost,
                ' because every earlier failure has already returned.
                If Me.gf_Validate(ErrorProvider, txtNonDeductExpPercentageOffset, True) = False Then
                    Return False
                End If
            End If

            Return True
        Catch ex As Exception
            ' Unlike the load paths, False is passed to the error handler here, and validation
            ' then reports failure.
            Call gclsError.gf_ErrorHandler(ex, False)
            gf_Validate = False
        End Try

    End Function

    ''' <summary>
    ''' Checks the percentage box: it must be non-blank, nonzero and not above 100. For example, 100
    ''' passes and 100.5 or 0 fail. blnShowError only controls the icon; the result is False either
    ''' way, so it can be used for silent checks.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef ErrorProvider As System.Windows.Forms.ErrorProvider, _
            ByRef txtNonDeductExpPercentageOffset As DrateTix.FMerge_NumberBox, _
            ByRef blnShowError As Boolean) As Boolean
        Try
            ' Clears all icons on the provider, not just this box's, before checking.
            ErrorProvider.Clear()
            gf_Validate = True

            ' A blank box is rejected before any numeric conversion is attempted.
            If txtNonDeductExpPercentageOffset.Text.Trim = "" Then
                If blnShowError = True Then
                    ErrorProvider.SetError(txtNonDeductExpPercentageOffset, clsError.resourcesError.GetString("InvARNonDeductExpPercentageOffSet"))
                End If
                Return False
            End If

            ' Blank and zero share one message, so both read to the user as a missing percentage.
            If clsExtended.IsDBNumberNull(txtNonDeductExpPercentageOffset.Text) = 0 Then
                If blnShowError = True Then
                    ErrorProvider.SetError(txtNonDeductExpPercentageOffset, clsError.resourcesError.GetString("InvARNonDeductExpPercentageOffSet"))
                End If
                Return False
            End If

            ' Over 100 gets a separate message from the zero case.
            If clsExtended.IsDBNumberNull(txtNonDeductExpPercentageOffset.Text) > 100 Then
                If blnShowError = True Then
                    ErrorProvider.SetError(txtNonDeductExpPercentageOffset, clsError.resourcesError.GetString("InvPercentage"))
                End If
                Return False
            End If

        Catch ex As Exception
            gf_Validate = False
            Call gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Function

    ' Delete Existing Record 
    Public Overloads Function gf_DeleteRecord(ByRef sFinCode As String, _
            ByRef sFormName As String) As Boolean

        ' Deletes one transaction by its code. The audit trail row is written first, and the
        ' delete runs only if that insert succeeds. An empty code or a failed audit insert returns
        ' False with nothing deleted.
        Dim prmFinCode As SqlParameter
        Dim sSPName As String
        Dim sFiscalYear, sFiscalMonth, sCode, sDescription, sBizSource, sLocation, sDepartment As String

        Try
            ' The audit fields start as empty strings so that, if the lookup finds no row, the
            ' audit entry is still written with blanks rather than with Nothing.
            sFiscalYear = ""
            sFiscalMonth = ""
            sCode = ""
            sDescription = ""
            sBizSource = ""
            sLocation = ""
            sDepartment = ""
            ' Exiting here returns the default False, so callers cannot tell "no record selected"
            ' from a failure.
            If sFinCode = "" Then Exit Function

            sSPName = "Finproc_Trx_AR_NonDeductableExpensesPDDelete"
            ' The stored procedure takes an int key, so the string code is converted when the
            ' value is assigned and sent.
            prmFinCode = New SqlParameter("@Fin_AR_NonDeductExpPD_Code", SqlDbType.Int)

            ' Clear the old parameter value, and replace with new values
            prmFinCode.Value = sFinCode
            ' Retrieve the existing record details for the audit trail
            gf_RetrieveExistingCode(sFinCode, sFiscalYear, sFiscalMonth, sCode, sDescription, _
                                    sBizSource, sLocation, sDepartment)

            ' Audit Trial
            If clsExtended.gf_AuditTrialInsert(sFormName, sBizSource, sLocation, sDepartment, "", "", sCode, sDescription, "", _
                                "", sFiscalYear, sFiscalMonth, "", "Delete", False) = False Then Exit Function

            ' Runs only after the audit insert has returned True. An exception here is reported by
            ' the Catch block, and the audit row already written stays.
            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, _
                                    sSPName, prmFinCode)

            Return True

        Catch ex As Exception
            Call gclsError.gf_ErrorHandler(ex, True)
            gf_DeleteRecord = False
        End Try

    End Function

    ' Save New/Existing Record
    Public Overloads Function gf_SaveRecord(ByRef sFinCode As String, _
        ByRef cboPeriod As DrateTix.FMerge_LookUp, _
        ByRef cboItem As DrateTix.FMerge_LookUp, _
        ByRef cboBizSource As DrateTix.FMerge_LookUp, _
        ByRef cboLocation As DrateTix.FMerge_LookUp, _
        ByRef cboDepartment As DrateTix.FMerge_LookUp, _
        ByRef txtAmt As DrateTix.FMerge_NumberBox, _
        ByRef chkDeductAggregateIncome As System.Windows.Forms.CheckBox, _
        ByRef chkOffSet As System.Windows.Forms.CheckBox, _
        ByRef cboBizIncome As DrateTix.FMerge_LookUp, _
        ByRef txtOffSetAmt As DrateTix.FMerge_NumberBox, _
        ByRef chkUsePercentage As System.Windows.Forms.CheckBox, _
        ByRef txtNonDeductExpPercentageOffset As DrateTix.FMerge_NumberBox, _
        ByRef sFormName As String, _
        ByRef chkPartialAllowable As System.Windows.Forms.CheckBox) As Boolean
        ' Inserts or updates one transaction through the stored procedures, deciding by whether
        ' sFinCode is empty. Offset fields are normalised before sending: they are kept only for
        ' the option that is ticked and zeroed otherwise. An audit row is written before the
        ' procedure runs.
        Dim prmPartialAllowable, prmFinCode, prmCompanyID, prmFiscalYear, prmFiscalMonth, prmFinARAcc, prmFinARBizSource, prmFinARLocation, prmFinARDepartment, prmAmount, prmBizIncome, prmOffSetAmt, prmUsePercentage, prmDefaultPercentage, prmDeductAggregateIncome As SqlParameter
        Dim sSPName, sAction As String

        Try
            sAction = ""
            prmCompanyID = New SqlParameter("@CompanyID", SqlDbType.Int)
            prmFiscalYear = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            prmFiscalMonth = New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            prmFinARAcc = New SqlParameter("@Fin_AR_AccCode", SqlDbType.Int)
            prmFinARBizSource = New SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.Int)
            prmFinARLocation = New SqlParameter("@Fin_AR_Location_Code", SqlDbType.Int)
            prmFinARDepartment = New SqlParameter("@Fin_AR_Department_Code", SqlDbType.Int)
            prmAmount = New SqlParameter("@Amount", SqlDbType.Decimal)
            prmBizIncome = New SqlParameter("@Fin_AR_Offset_AccCode", SqlDbType.Int)
            prmOffSetAmt = New SqlParameter("@OffSetAmt", SqlDbType.Decimal)
            prmUsePercentage = New SqlParameter("@UsePercentage", SqlDbType.Bit)
            prmDefaultPercentage = New SqlParameter("@NonDeductExpPercentageOffset", SqlDbType.Decimal)
            prmDeductAggregateIncome = New SqlParameter("@DeductAggregateIncome", SqlDbType.Bit)
            prmPartialAllowable = New SqlParameter("@PartialAllowable", SqlDbType.Bit)
            ' On insert this parameter receives the new record's code as an output value. On
            ' update it is replaced below by the input key the update procedure expects.
            prmFinCode = New SqlParameter("@Fin_AR_Trx_ReturnCode", SqlDbType.Int)

            ' An empty code is what gf_RetrieveRecord and the grid flow leave for a new record, so
            ' it selects the insert procedure.
            If sFinCode = "" Then
                sSPName = "Finproc_Trx_AR_NonDeductableExpensesPDInsert"
                prmFinCode.Direction = ParameterDirection.Output
                prmFinCode.Value = ""
                prmFinCode.Value = 0
                sAction = "Insert"
            Else
                sSPName = "Finproc_Trx_AR_NonDeductableExpensesPDUpdate"
                ' A new parameter object replaces the output one, so the update call sends the
                ' existing key under its own name rather than the insert's output name.
                prmFinCode = New SqlParameter("@Fin_AR_NonDeductExpPD_Code", SqlDbType.Int)

                ' Clear the old parameter value, and replace with new values
                prmFinCode.Value = sFinCode
                sAction = "Update"
            End If

            ' Clear the old parameter value, and replace with new values
            prmCompanyID.Value = gCompanyID
            ' Year and company always come from the globals; only the period and codes come from
            ' the controls.
            prmFiscalYear.Value = gCurrentYear
            prmFiscalMonth.Value = cboPeriod.Text("FiscalMonth")
            prmFinARAcc.Value = cboItem.Text("Fin_AR_AccCode")
            prmFinARBizSource.Value = cboBizSource.Text("Fin_AR_BizSource_Code")
            prmFinARLocation.Value = cboLocation.Text("Fin_AR_Location_Code")
            prmFinARDepartment.Value = cboDepartment.Text("Fin_AR_Department_Code")
            ' Amounts go through IsDBNumberNull so a blank box becomes a number before it is sent
            ' as a decimal.
            prmAmount.Value = clsExtended.IsDBNumberNull(txtAmt.Text)

            ' With an offset, the income account, offset amount, use-percentage flag and
            ' percentage all come from the form.
            If chkOffSet.Checked = True Then
                prmBizIncome.Value = cboBizIncome.Text("Fin_AR_AccCode")
                prmOffSetAmt.Value = clsExtended.IsDBNumberNull(txtOffSetAmt.Text)
                prmUsePercentage.Value = chkUsePercentage.Checked
                prmDefaultPercentage.Value = clsExtended.IsDBNumberNull(txtNonDeductExpPercentageOffset.Text)
            Else
                ' Account 0 is how "no offset" is stored. Both the load helper and
                ' gf_RetrieveRecord read zero that way.
                prmBizIncome.Value = 0
                ' With none of the options ticked, amount and percentage are forced to zero and
                ' UsePercentage to False, whatever the boxes show. For example, aggregate
                ' unticked, partial ticked and box 250 keeps 250. With both unticked, 250 is sent
                ' as 0.
                If chkDeductAggregateIncome.Checked = False And chkPartialAllowable.Checked = False Then
                    prmOffSetAmt.Value = 0
                Else
                    prmOffSetAmt.Value = clsExtended.IsDBNumberNull(txtOffSetAmt.Text)
                End If

                If chkDeductAggregateIncome.Checked = False And chkPartialAllowable.Checked = False Then
                    prmUsePercentage.Value = False
                    prmDefaultPercentage.Value = 0
                Else
                    prmUsePercentage.Value = chkUsePercentage.Checked
                    prmDefaultPercentage.Value = clsExtended.IsDBNumberNull(txtNonDeductExpPercentageOffset.Text)
                End If
            End If


            ' The flags are sent as ticked. The earlier validation is what keeps them exclusive.
            prmDeductAggregateIncome.Value = chkDeductAggregateIncome.Checked

            prmPartialAllowable.Value = chkPartialAllowable.Checked

            ' Audit Trial
            If clsExtended.gf_AuditTrialInsert(sFormName, cboBizSource.Text, cboLocation.Text, cboDepartment.Text, "", "", _
                                    cboItem.Text("Code"), cboItem.Text, "", "", gCurrentYear, _
                                    prmFiscalMonth.Value, "", sAction, False) = False Then Exit Function

            ' Parameters are passed as one list, and the procedure matches them by name. The last
            ' one differs between insert (output return code) and update (record key).
            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, _
                                sSPName, prmCompanyID, prmFiscalYear, prmFiscalMonth, _
                                prmFinARAcc, prmFinARBizSource, prmFinARLocation, prmFinARDepartment, prmAmount, prmBizIncome, prmOffSetAmt, prmUsePercentage, prmDefaultPercentage, prmDeductAggregateIncome, _
                                prmPartialAllowable, prmFinCode)
            ' True is only reached when both the audit insert and the procedure call finish
            ' without error.
            gf_SaveRecord = True

        Catch ex As Exception
            gf_SaveRecord = False
            Call gclsError.gf_ErrorHandler(ex, True)
            gf_SaveRecord = False
        End Try
    End Function

    ''' <summary>
    ''' Errors go up to gf_DeleteRecord, which reports them and does not delete.
    ''' </summary>
    Private Function gf_RetrieveExistingCode(ByRef sFinCode As String, _
           ByRef sFiscalYear As String, _
           ByRef sFiscalMonth As String, _
           ByRef sCode As String, _
           ByRef sDescription As String, _
           ByRef sBizSource As String, _
           ByRef sLocation As String, _
           ByRef sDepartment As String) As Boolean
        ' Fills the ByRef strings with the year, period and display names of one record, for the
        ' delete audit trail. If no row matches, the caller's values are left as they were.
        Dim ds As DataSet
        Dim sSQL As String

        Try
            ds = New DataSet

            ' Joins to the same master tables as the summary grid, so the audit text matches what
            ' the user saw in the list.
            sSQL = "SELECT FiscalYear, FiscalMonth, B.Code, B.Description, C.Description AS BizSource, D.Description AS Location, " & _
                "       E.Description AS Department FROM Trx_AR_NonDeductableExpensesPD A WITH (NOLOCK) INNER JOIN M_AR_AccCode B WITH (NOLOCK) ON " & _
                "     A.Fin_AR_AccCode = B.Fin_AR_AccCode " & _
                "     INNER JOIN M_AR_BizSource C WITH (NOLOCK) ON A.Fin_AR_BizSource_Code = C.Fin_AR_BizSource_Code " & _
                "     INNER JOIN M_AR_Location D WITH (NOLOCK) ON A.Fin_AR_Location_Code = D.Fin_AR_Location_Code " & _
                "     INNER JOIN M_AR_Department E WITH (NOLOCK) ON A.Fin_AR_Department_Code = E.Fin_AR_Department_Code " & _
                "WHERE A.CompanyID = @CompanyID AND Fin_AR_NonDeductExpPD_Code = @Fin_AR_NonDeductExpPD_Code"

            ds = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, sSQL, _
                                    gf_CreateParameter("@CompanyID", SqlDbType.Int, gCompanyID), _
                                    gf_CreateParameter("@Fin_AR_NonDeductExpPD_Code", SqlDbType.NVarChar, sFinCode))

            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        ' Only the first row is read. The code and company together identify a
                        ' single record.
                        If .Rows.Count > 0 Then
                            sFiscalYear = .Rows(0)("FiscalYear")
                            sFiscalMonth = .Rows(0)("FiscalMonth")
                            sCode = .Rows(0)("Code")
                            sDescription = .Rows(0)("Description")
                            sBizSource = .Rows(0)("BizSource")
                            sLocation = .Rows(0)("Location")
                            sDepartment = .Rows(0)("Department")
                        End If
                    End With
                End If
            End With
        Catch ex As Exception
            ' Rethrowing keeps the original exception and stack trace for the caller's handler.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Stores the company default percentage offset, creating the profile row if the company has
    ''' none. A new row starts with business source, location, department and ClaimIADispose all at
    ''' 0. An existing row has only this one column changed.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef numPercentageOffSet As Double) As Boolean
        Dim intCount As Integer
        Dim ds As DataSet
        Dim sSQL As String

        Try
            ' Starts as True; only the Catch block turns it False.
            gf_SaveRecord = True
            intCount = 0
            ds = New DataSet
            ' First pass, need to check if this record exists.
            sSQL = "SELECT * FROM M_AR_Profile WITH (NOLOCK) WHERE CompanyID = @CompanyID"

            ' This read decides between insert and update. intCount ends at 0 or 1, however many
            ' rows exist.
            ds = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, sSQL, _
                                    gf_CreateParameter("@CompanyID", SqlDbType.Int, gCompanyID))

            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            intCount += 1
                        End If
                    End With
                End If
            End With


            ' If no record found, first insert the intial default values...
            If intCount = 0 Then

                ' This path gives the profile its first defaults along with the percentage, so
                ' later profile reads find a row.
                sSQL = "INSERT INTO M_AR_Profile " & _
                        "    (CompanyID, Fin_AR_BizSource_Code, Fin_AR_Location_Code, Fin_AR_Department_Code, ClaimIADispose, " & _
                        "     NonDeductExpPercentageOffset) VALUES (@CompanyID, 0, 0, 0, 0, @NonDeductExpPercentageOffset)"
            Else

                ' Updates every profile row for the company; other profile columns are left
                ' unchanged.
                sSQL = "UPDATE M_AR_Profile SET NonDeductExpPercentageOffset = @NonDeductExpPercentageOffset WHERE CompanyID=@CompanyID"
            End If

            ' The data-set executor is used for a statement that returns no rows. The percentage
            ' is sent as a float to match the Double argument.
            clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, sSQL, _
                                    gf_CreateParameter("@CompanyID", SqlDbType.Int, gCompanyID), _
                                    gf_CreateParameter("@NonDeductExpPercentageOffset", SqlDbType.Float, numPercentageOffSet))

        Catch ex As Exception
            gf_SaveRecord = False
            Call gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ' Retrieve Existing Record
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, _
    ByRef cboPeriod As DrateTix.FMerge_LookUp, _
    ByRef cboItem As DrateTix.FMerge_LookUp, _
    ByRef cboBizSource As DrateTix.FMerge_LookUp, _
    ByRef cboLocation As DrateTix.FMerge_LookUp, _
    ByRef cboDepartment As DrateTix.FMerge_LookUp, _
    ByRef txtAmt As DrateTix.FMerge_NumberBox, _
    ByRef chkDeductAggregateIncome As System.Windows.Forms.CheckBox, _
    ByRef chkOffSet As System.Windows.Forms.CheckBox, _
    ByRef cboBizIncome As DrateTix.FMerge_LookUp, _
    ByRef txtOffSetAmt As DrateTix.FMerge_NumberBox, _
    ByRef chkUsePercentage As System.Windows.Forms.CheckBox, _
    ByRef txtNonDeductExpPercentageOffset As DrateTix.FMerge_NumberBox, _
    ByRef numPreviousDefaultPercentage As Double, _
    ByRef chkPartialAllowable As System.Windows.Forms.CheckBox) As Boolean

        ' Loads one transaction into the form controls by its code, mirroring the save rules. An
        ' offset account other than zero ticks the offset box. Without an offset, the offset
        ' amount is shown only when aggregate or partial allowable is set; otherwise it reads 0.
        ' If no row matches, the controls keep their current values.
        Dim ds As DataSet
        Dim sSQL As String

        Try
            ds = New DataSet

            ' Only the record code is used as a filter, with no company or year condition, so the
            ' code alone must identify the row.
            sSQL = "SELECT FiscalMonth, Fin_AR_AccCode, Fin_AR_BizSource_Code, Fin_AR_Location_Code, Fin_AR_Department_Code, Amount, " & _
                    "       Fin_AR_Offset_AccCode, OffSetAmt, UsePercentage, NonDeductExpPercentageOffset, DeductAggregateIncome, " & _
                    "       PartialAllowable FROM Trx_AR_NonDeductableExpensesPD WITH (NOLOCK) WHERE Fin_AR_NonDeductExpPD_Code = @Fin_AR_NonDeductExpPD_Code"

            ds = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, sSQL, _
                                    gf_CreateParameter("@Fin_AR_NonDeductExpPD_Code", SqlDbType.NVarChar, sFinCode))

            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' Each lookup is positioned by matching the stored code against its
                            ' key column, so the lookups must already be filled by
                            ' gf_IntializeForm.
                            cboPeriod.ReturnID(clsExtended.IsDBStrNull(.Rows(0)("FiscalMonth")), "FiscalMonth")
                            cboItem.ReturnID(clsExtended.IsDBStrNull(.Rows(0)("Fin_AR_AccCode")), "Fin_AR_AccCode")
                            cboBizSource.ReturnID(clsExtended.IsDBStrNull(.Rows(0)("Fin_AR_BizSource_Code")), "Fin_AR_BizSource_Code")
                            cboLocation.ReturnID(clsExtended.IsDBStrNull(.Rows(0)("Fin_AR_Location_Code")), "Fin_AR_Location_Code")
                            cboDepartment.ReturnID(clsExtended.IsDBStrNull(.Rows(0)("Fin_AR_Department_Code")), "Fin_AR_Department_Code")
                            ' The amount is formatted for display through FormatNumber. The offset
                            ' amount below passes False as a second argument.
                            txtAmt.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(.Rows(0)("Amount")))

                            ' Ticking chkOffSet here is done directly from the stored account, not
                            ' through the item's master setting.
                            If clsExtended.IsDBNumberNothing(.Rows(0)("Fin_AR_Offset_AccCode")) <> 0 Then
                                chkOffSet.Checked = True
                                cboBizIncome.ReturnID(clsExtended.IsDBStrNull(.Rows(0)("Fin_AR_Offset_AccCode")), "Fin_AR_AccCode")
                                txtOffSetAmt.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(.Rows(0)("OffSetAmt")), False)
                            Else
                                chkOffSet.Checked = False
                                cboBizIncome.Text = ""
                                ' Same rule as the save branch. For example, a stored OffSetAmt of
                                ' 120 with both flags false still displays as 0.
                                If clsExtended.IsDBBitNull(.Rows(0)("DeductAggregateIncome")) = True Or clsExtended.IsDBBitNull(.Rows(0)("PartialAllowable")) = True Then
                                    txtOffSetAmt.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(.Rows(0)("OffSetAmt")), False)
                                Else
                                    txtOffSetAmt.Text = "0"
                                End If

                            End If

                            ' These are set after the offset block and regardless of which option
                            ' is stored, so the percentage box always shows the stored value.
                            chkUsePercentage.Checked = clsExtended.IsDBBitNull(.Rows(0)("UsePercentage"))
                            txtNonDeductExpPercentageOffset.Text = clsExtend.gf_NumBoxFormatNumber(clsExtended.IsDBNumberNull(.Rows(0)("NonDeductExpPercentageOffset")))
                            chkDeductAggregateIncome.Checked = clsExtended.IsDBBitNull(.Rows(0)("DeductAggregateIncome"))
                            chkPartialAllowable.Checked = clsExtended.IsDBBitNull(.Rows(0)("PartialAllowable"))
                        End If
                    End With
                End If
            End With

            ' The previous-default output is reset to 0 on every successful load, whatever the
            ' record holds.
            numPreviousDefaultPercentage = 0

            ' Set only after the controls are filled. An exception leaves partly filled controls
            ' and returns False.
            gf_RetrieveRecord = True
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_RetrieveRecord = False
        End Try

    End Function

    ''' <summary>
    ''' Finds the code of the record that has the given period, item, business source, location and
    ''' department in the current company and year. sFinCode stays empty when there is none, and the
    ''' result is still True, so an empty code, not the return value, means "not found".
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, _
    ByRef sFiscalMonth As String, _
    ByRef cboItem As DrateTix.FMerge_LookUp, _
    ByRef cboBizSource As DrateTix.FMerge_LookUp, _
    ByRef cboLocation As DrateTix.FMerge_LookUp, _
    ByRef cboDepartment As DrateTix.FMerge_LookUp) As Boolean

        Dim ds As DataSet
        Dim sSQL As String

        Try
            gf_RetrieveRecord = True

            ds = New DataSet
            ' Cleared before the query so a code from an earlier call never survives a miss.
            sFinCode = ""

            ' Same key as the duplicate check in gf_Validate, except the period comes from the
            ' caller's string rather than from cboPeriod.
            sSQL = "SELECT Fin_AR_NonDeductExpPD_Code FROM Trx_AR_NonDeductableExpensesPD WITH (NOLOCK) WHERE CompanyID = @CompanyID AND FiscalYear = @FiscalYear AND" & _
                    "       FiscalMonth = @FiscalMonth AND Fin_AR_AccCode = @Fin_AR_AccCode AND" & _
                    "       Fin_AR_BizSource_Code = @Fin_AR_BizSource_Code AND" & _
                    "       Fin_AR_Location_Code = @Fin_AR_Location_Code AND" & _
                    "       Fin_AR_Department_Code = @Fin_AR_Department_Code"

            ds = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, sSQL, _
                                    gf_CreateParameter("@CompanyID", SqlDbType.Int, gCompanyID), _
                                    gf_CreateParameter("@FiscalYear", SqlDbType.NVarChar, gCurrentYear), _
                                    gf_CreateParameter("@FiscalMonth", SqlDbType.NVarChar, sFiscalMonth), _
                                    gf_CreateParameter("@Fin_AR_AccCode", SqlDbType.NVarChar, cboItem.Text("Fin_AR_AccCode")), _
                                    gf_CreateParameter("@Fin_AR_BizSource_Code", SqlDbType.NVarChar, cboBizSource.Text("Fin_AR_BizSource_Code")), _
                                    gf_CreateParameter("@Fin_AR_Location_Code", SqlDbType.NVarChar, cboLocation.Text("Fin_AR_Location_Code")), _
                                    gf_CreateParameter("@Fin_AR_Department_Code", SqlDbType.NVarChar, cboDepartment.Text("Fin_AR_Department_Code")))

            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' The numeric key is converted to a string on assignment. Only the
                            ' first matching row is used.
                            sFinCode = .Rows(0)("Fin_AR_NonDeductExpPD_Code")
                        End If
                    End With
                End If
            End With


        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_RetrieveRecord = False
        End Try

    End Function

    ''' <summary>
    ''' Checks the current user group's right on the "MultiIncomeExp" form key. blnIsSave picks the
    ''' save right; otherwise the delete right is checked. Any exception counts as no right.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean
        Try
            gf_ValidateUserSecurities = True
            If blnIsSave Then
                gf_ValidateUserSecurities = gf_ValidateAllowSaveForm("MultiIncomeExp", _
                                                         UserGroupId)
            Else
                gf_ValidateUserSecurities = gf_ValidateAllowDeleteForm("MultiIncomeExp", _
                                                         UserGroupId)
            End If
        Catch ex As Exception
            Call gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False
        End Try
    End Function

    ''' <summary>
    ''' Builds a typed parameter for the ad hoc queries in this class.
    ''' </summary>
    Private Shared Function gf_CreateParameter(ByVal sName As String, _
            ByVal dbType As SqlDbType, _
            ByVal objValue As Object) As SqlParameter
        Dim prm As New SqlParameter(sName, dbType)
        ' A Nothing value is replaced by DBNull.Value, so the parameter is sent as SQL NULL rather
        ' than being treated by ADO.NET as having no value supplied.
        prm.Value = If(objValue Is Nothing, CObj(DBNull.Value), objValue)
        Return prm
    End Function
End Class
