' Keeps one row per company, fiscal year, period and business source in
' Trx_AR_ReinvestmentAllowance_Deduct, and moves those rows between the database and the form
' controls passed in ByRef. gf_IntializeForm fills the summary grid and the period and business
' source lookups. A row is located by key with gf_RetrieveRecord, or a key is found from period
' and source with its other overload, and gs_RetrieveRecordIncludeBalBF then loads the amounts,
' including brought-forward totals. gf_Validate checks the profile, the inputs and duplicates
' before gf_SaveRecord inserts or updates, and gf_DeleteRecord first reads the row it removes so
' the audit trail can name it. Every query is scoped by the globals gCompanyID and gCurrentYear,
' so they must be set before any member is called.
Imports FinBase
Imports FMSF_Wizard
Imports System.Data
Imports System.Data.SqlClient
Imports FMergeControl
Imports System.Windows.Forms
Imports DrateTix

''' <summary>
''' The clsData overrides take no arguments and return False or Nothing. The screen's work is done
''' by the Overloads below, which receive its controls.
''' </summary>
Public Class clsTrxARReinvestmentAllowanceDeduct : Inherits clsData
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
    ''' Binds this year's rows to the summary grid, shapes its columns, then sets up the period and
    ''' business source lookups through the shared AR helpers.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef dgvSummary As FMerge_DataGridView_Ext, _
                           ByRef txtYear As DrateTix.FMerge_TextBox, ByRef cboPeriod As FMerge_LookUp, _
                           ByRef lblPeriod As Label, ByRef cboBizSource As FMerge_LookUp) As Boolean

        'Purpose    : Filling data into datagrid and setting control and column
        'Parameters : 
        'Date       : 13-Jan-09
        Dim odsData As DataSet
        Dim sSQL As String

        Try

            ' Rows with FiscalMonth 99 are left out. Ordering by the integer cast puts period "10"
            ' after "2", where a plain string sort would put it before.
            sSQL = "SELECT Fin_AR_ReinvestmentAllowance_Deduct_Code, B.Code, B.Description, FiscalMonth " & _
                   "FROM Trx_AR_ReinvestmentAllowance_Deduct A WITH (NOLOCK) INNER JOIN M_AR_BizSource B WITH (NOLOCK) ON " & _
                   "     A.Fin_AR_BizSource_Code = B.Fin_AR_BizSource_Code " & _
                   "WHERE A.CompanyID = '" & Replace(gCompanyID, "'", "''") & "' AND CAST(FiscalMonth as int)<> '99' AND " & _
                   "      FiscalYear = '" & Replace(gCurrentYear, "'", "''") & "' ORDER BY CAST(A.FiscalMonth as int)"
            odsData = gf_ExecuteDataset(sSQL)

            With dgvSummary.dgvData
                .DataSource = odsData.Tables(0)
                .Refresh()
                ' The key column stays in the bound table but is hidden, so the grid shows only
                ' business source code, description and period.
                .Columns("Fin_AR_ReinvestmentAllowance_Deduct_Code").Visible = False
                .Columns("Code").HeaderText = "Business Source Code"
                .Columns("Code").Width = 120
                .Columns("Description").HeaderText = "Business Source Description"
                .Columns("Description").Width = 220
                .Columns("FiscalMonth").HeaderText = "Period"
                .Columns("FiscalMonth").Width = 85
            End With

            ' Both helpers get the same controls the caller will later pass to gf_Validate and
            ' gf_SaveRecord, so the lookups must be ready before those run.
            Call gs_ARTranxInitializePeriod(txtYear, cboPeriod, lblPeriod)
            Call gs_ARTranxInitializeBiz(cboBizSource, True, True)

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Function

    ''' <summary>
    ''' Fills the form from three sources. The computation stored procedure returns statutory income
    ''' and balance B/F as output parameters. The row for the chosen period supplies the
    ''' current-period amounts and remarks. A sum over earlier periods of the same year supplies the
    ''' B/F amounts.
    ''' </summary>
    Public Sub gs_RetrieveRecordIncludeBalBF(ByRef cboBizSource As FMerge_LookUp, ByRef sFiscalMonth As String, _
                                          ByRef txtStatutory As DrateTix.FMerge_NumberBox, ByRef txtBalanceBF As DrateTix.FMerge_NumberBox, ByRef txtHistoricalAdjustment As DrateTix.FMerge_NumberBox, _
                                          ByRef txtCurrent As DrateTix.FMerge_NumberBox, ByRef txtCurrentAmtForfeited As DrateTix.FMerge_NumberBox, _
                                          ByRef txtUtilised As DrateTix.FMerge_NumberBox, ByRef txtBFCurrent As DrateTix.FMerge_NumberBox, _
                                          ByRef txtBFAmtForfeited As DrateTix.FMerge_NumberBox, ByRef txtBFUtilised As DrateTix.FMerge_NumberBox, ByRef txtRemarks As DrateTix.FMerge_TextBox)

        'Purpose    : Retrieve data from database by following selected options from user that include Balance B/F   
        'Parameters :
        'Date       : 14-Jan-09

        Dim odsData As New DataSet
        Dim prmCompanyID, prmYear, prmPeriod, prmBizSource, prmBalanceBF, prmStatutoryIncome As SqlClient.SqlParameter
        Dim sStoredProcedure, sSQL As String

        Try

            ' Only the last two parameters are outputs. Company, year, period and the selected
            ' business source key are inputs that identify what to compute.
            sStoredProcedure = "Finproc_Trx_AR_ReinvestmentAllowance_Deduct_Computation"
            prmCompanyID = New SqlClient.SqlParameter("@sCompanyID", SqlDbType.NVarChar, 20)
            prmYear = New SqlClient.SqlParameter("@sYear", SqlDbType.NVarChar, 20)
            prmPeriod = New SqlClient.SqlParameter("@sPeriod", SqlDbType.NVarChar, 20)
            prmBizSource = New SqlClient.SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.Int)
            prmStatutoryIncome = New SqlClient.SqlParameter("@nStatutoryIncome", SqlDbType.Float)
            prmBalanceBF = New SqlClient.SqlParameter("@nBalanceBF ", SqlDbType.Float)
            prmCompanyID.Value = gCompanyID
            prmYear.Value = gCurrentYear
            prmPeriod.Value = sFiscalMonth
            prmBizSource.Value = cboBizSource.Text("Fin_AR_BizSource_Code")
            prmStatutoryIncome.Direction = ParameterDirection.Output
            prmBalanceBF.Direction = ParameterDirection.Output
            ' Output values can only be read once the procedure has run, so the two boxes are
            ' filled after this call.
            Call gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sStoredProcedure, prmCompanyID, prmYear, _
                                           prmPeriod, prmBizSource, prmStatutoryIncome, prmBalanceBF)
            ' Each output passes through clsExtended.IsDBNumberNull and is formatted with
            ' FormatNumber(..., False) before display, the same way as every other amount on this
            ' form.
            txtStatutory.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(prmStatutoryIncome.Value), False)
            txtBalanceBF.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(prmBalanceBF.Value), False)

            'For current year
            sSQL = "SELECT HistoricalAdjustment, CurrentYear, AmountForfeithed, Utilised, Description " & _
                       "FROM Trx_AR_ReinvestmentAllowance_Deduct WITH (NOLOCK) " & _
                       "WHERE CompanyID ='" & Replace(gCompanyID, "'", "''") & "' AND FiscalYear ='" & Replace(gCurrentYear, "'", "''") & "' AND " & _
                       "      CAST(FiscalMonth as int)='" & Replace(sFiscalMonth, "'", "''") & "' AND " & _
                       "      Fin_AR_BizSource_Code = '" & Replace(cboBizSource.Text("Fin_AR_BizSource_Code"), "'", "''") & "'"
            odsData = gf_ExecuteDataset(sSQL)

            With odsData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            txtHistoricalAdjustment.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(.Rows(0).Item("HistoricalAdjustment")), False)
                            txtCurrent.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(.Rows(0).Item("CurrentYear")), False)
                            txtCurrentAmtForfeited.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(.Rows(0).Item("AmountForfeithed")), False)
                            txtUtilised.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(.Rows(0).Item("Utilised")), False)
                            txtRemarks.Text = clsExtended.IsDBStrNull(.Rows(0).Item("Description"))
                        Else
                            ' When no row exists for this period and source, only the remarks are
                            ' cleared. The four amount boxes keep whatever they showed before.
                            txtRemarks.Text = ""
                        End If
                    End With
                End If
            End With

            'For B/F
            sSQL = "SELECT ISNULL(SUM(CurrentYear),0) AS CurrentYear, ISNULL(SUM(AmountForfeithed),0) AS AmountForfeithed, " & _
                       "       ISNULL(SUM(Utilised),0) AS Utilised " & _
                       "FROM Trx_AR_ReinvestmentAllowance_Deduct WITH (NOLOCK) " & _
                       "WHERE CompanyID ='" & Replace(gCompanyID, "'", "''") & "' AND FiscalYear = '" & Replace(gCurrentYear, "'", "''") & "' AND " & _
                       "      CAST(FiscalMonth as int) < '" & Replace(sFiscalMonth, "'", "''") & "' AND " & _
                       "      Fin_AR_BizSource_Code = '" & Replace(cboBizSource.Text("Fin_AR_BizSource_Code"), "'", "''") & "'"
            odsData = gf_ExecuteDataset(sSQL)

            With odsData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        ' An aggregate without GROUP BY returns exactly one row even when nothing
                        ' matches, so the B/F boxes are always set, to zero at least.
                        If .Rows.Count > 0 Then
                            txtBFCurrent.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(.Rows(0).Item("CurrentYear")), False)
                            txtBFAmtForfeited.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(.Rows(0).Item("AmountForfeithed")), False)
                            txtBFUtilised.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(.Rows(0).Item("Utilised")), False)
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Sub

    ''' <summary>
    ''' Runs its checks in order and stops at the first failure: an AR profile must exist, then a
    ''' period is required unless gTransactionYearType is "YEAR", then the business source is
    ''' validated, and last no other row may hold the same year, period and source. Errors are shown
    ''' on the controls through ErrorProvider.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef ErrorProvider As ErrorProvider, ByRef sFinCode As String, _
                                ByRef cboPeriod As FMerge_LookUp, ByRef cboBizSource As FMerge_LookUp) As Boolean

        'Purpose    : Check all the fields entries before inserting into database
        'Parameters : 
        'Date       : 14-jan-09
        Dim odsData As New DataSet
        Dim sSQL As String

        Try

            gf_Validate = True
            ' Clearing first removes marks left by an earlier attempt, so only the current failure
            ' is shown.
            ErrorProvider.Clear()

            ' A missing AR profile is reported in a message box, not against a control, since no
            ' single field is at fault.
            If Not clsExtended.gf_DetermineIsARProfileExists Then
                gclsError.gf_ErrorHandler("NoARProfile", MessageBoxButtons.OK, MessageBoxIcon.Hand, True)
                gf_Validate = False
                Exit Function
            End If

            ' In year mode the period lookup is not required, so an empty period is accepted.
            If Not gTransactionYearType = "YEAR" Then
                If cboPeriod.Text.Trim = "" Then
                    ErrorProvider.SetError(cboPeriod, clsError.resourcesError.GetString("InvARPeriod"))
                    gf_Validate = False
                    Exit Function
                End If
            End If

            If Not gf_ARTranxValidatedBiz(ErrorProvider, cboBizSource) Then gf_Validate = False : Exit Function

            ' Unlike the form-filling queries, FiscalMonth is compared here as a string to the
            ' lookup's FiscalMonth column.
            sSQL = "SELECT * FROM Trx_AR_ReinvestmentAllowance_Deduct WITH (NOLOCK) " & _
                   "WHERE CompanyID = '" & Replace(gCompanyID, "'", "''") & "' AND FiscalYear = '" & Replace(gCurrentYear, "'", "''") & "' AND " & _
                   "      FiscalMonth = '" & Replace(cboPeriod.Text("FiscalMonth"), "'", "''") & "' AND " & _
                   "      Fin_AR_BizSource_Code = '" & Replace(cboBizSource.Text("Fin_AR_BizSource_Code"), "'", "''") & "'"

            ' On an edit, sFinCode holds the row's own key, and excluding it keeps a record saved
            ' with unchanged period and source from matching itself as a duplicate. On an insert
            ' sFinCode is empty and every matching row counts.
            If sFinCode <> "" Then
                sSQL &= " AND Fin_AR_ReinvestmentAllowance_Deduct_Code <> '" & Replace(sFinCode, "'", "''") & "'"
            End If

            odsData = gf_ExecuteDataset(sSQL)

            With odsData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' The duplicate mark goes on the period only when the period is in
                            ' use. The business source is always marked.
                            If Not gTransactionYearType = "YEAR" Then
                                ErrorProvider.SetError(cboPeriod, clsError.resourcesError.GetString("InvalidDuplicateRecords"))
                            End If
                            ErrorProvider.SetError(cboBizSource, clsError.resourcesError.GetString("InvalidDuplicateRecords"))
                            gf_Validate = False
                            Exit Function
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            ' Unexpected errors are reported with False and also fail validation, so a save is not
            ' attempted after a failed check.
            gclsError.gf_ErrorHandler(ex, False)
            gf_Validate = False
        End Try

    End Function

    ''' <summary>
    ''' Deletes one row by its key after writing an audit entry. An empty sFinCode returns at once
    ''' with the default False and touches nothing.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef sFinCode As String, ByRef sFormName As String) As Boolean

        'Purpose    : Delete the selected record from the database.
        'Parameters : 
        'Date       : 14-Jan-09
        Dim sStoredProcedure, sFinYear, sFinMonth, sCode, sDescription As String
        Dim prmCode As SqlClient.SqlParameter

        Try

            ' These start empty so that, if gf_RetrieveExistingCode finds no row, the audit call
            ' still gets strings and not Nothing.
            sFinYear = ""
            sFinMonth = ""
            sCode = ""
            sDescription = ""

            If sFinCode = "" Then
                Exit Function
            End If

            sStoredProcedure = "Finproc_Trx_AR_ReinvestmentAllowance_DeductDelete"

            prmCode = New SqlClient.SqlParameter("@Fin_AR_ReinvestmentAllowance_Deduct_Code", SqlDbType.Int)
            prmCode.Value = sFinCode

            ' Year, period, business source code and description are read before the delete
            ' because the row is gone afterwards. Errors here are rethrown into this method's
            ' handler.
            Call gf_RetrieveExistingCode(sFinCode, sFinYear, sFinMonth, sCode, sDescription)

            ' The audit entry is written first. If it fails, the method returns False and the
            ' stored procedure is never called, so no row is removed without an audit record.
            If Not clsExtended.gf_AuditTrialInsert(sFormName, "", "", "", "", "", sCode, sDescription, "", "", sFinYear, sFinMonth, "", "Delete", False) Then
                gf_DeleteRecord = False
                Exit Function
            End If

            Call gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sStoredProcedure, prmCode)

            gf_DeleteRecord = True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_DeleteRecord = False
        End Try

    End Function

    ''' <summary>
    ''' Chooses between the insert and update procedures by whether sFinCode is empty, builds the
    ''' parameters from the controls, writes the audit entry, then calls the procedure. gf_Validate
    ''' is expected to have passed first, as this method does no duplicate check of its own.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef sFinCode As String, ByRef cboPeriod As FMerge_LookUp, ByRef cboBizSource As FMerge_LookUp, _
                                  ByRef txtHistoricalAdjustment As DrateTix.FMerge_NumberBox, ByRef txtCurrent As DrateTix.FMerge_NumberBox, _
                                  ByRef txtCurrentAmtForfeited As DrateTix.FMerge_NumberBox, ByRef txtUtilised As DrateTix.FMerge_NumberBox, _
                                  ByRef txtRemarks As DrateTix.FMerge_TextBox, ByRef sFormName As String) As Boolean

        'Purpose    : Insert, update the record into database and close the form
        'Parameters : sFinCode-BP Financial Settings ID this is usedto determine whether it is a update or insert
        '             sFormName-Need to pass the Current Form Name
        'Date       : 14-jan-09

        Dim sAction As String = ""
        Dim sStoredProcedure As String
        Dim prmCompanyID, prmYear, prmPeriod, prmBizSource, prmHistoricalAdjustment, prmCurrent, prmCurrentAmtForfeited As SqlClient.SqlParameter
        Dim prmType, prmRemarks As SqlClient.SqlParameter
        Dim prmCode As SqlClient.SqlParameter

        Try

            ' An empty key means a new row. The insert procedure gets an output parameter for the
            ' key it creates, while the update procedure gets the existing key as input.
            If sFinCode = "" Then
                sStoredProcedure = "Finproc_Trx_AR_ReinvestmentAllowance_DeductInsert"
                prmCode = New SqlClient.SqlParameter("@Fin_AR_Trx_ReturnCode", SqlDbType.Int)
                prmCode.Direction = ParameterDirection.Output
                prmCode.Value = ""
                prmCode.Value = 0
                sAction = "Insert"
            Else
                sStoredProcedure = "Finproc_Trx_AR_ReinvestmentAllowance_DeductUpdate"
                prmCode = New SqlClient.SqlParameter("@Fin_AR_ReinvestmentAllowance_Deduct_Code", SqlDbType.Int)
                prmCode.Value = sFinCode
                sAction = "Update"
            End If

            prmCompanyID = New SqlClient.SqlParameter("@CompanyID", SqlDbType.Int)
            prmYear = New SqlClient.SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            prmPeriod = New SqlClient.SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            prmBizSource = New SqlClient.SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.Int)
            prmHistoricalAdjustment = New SqlClient.SqlParameter("@HistoricalAdjustment", SqlDbType.Decimal)
            prmCurrent = New SqlClient.SqlParameter("@CurrentYear", SqlDbType.Decimal)
            prmCurrentAmtForfeited = New SqlClient.SqlParameter("@AmountForfeithed", SqlDbType.Decimal)
            ' Despite its variable name, prmType carries the Utilised amount.
            prmType = New SqlClient.SqlParameter("@Utilised", SqlDbType.Decimal)
            prmRemarks = New SqlClient.SqlParameter("@Description", SqlDbType.NVarChar, 100)
            prmCompanyID.Value = gCompanyID
            prmYear.Value = gCurrentYear
            ' Period and business source come from named columns of the lookups' selected rows,
            ' the same columns gf_Validate used in its duplicate check.
            prmPeriod.Value = cboPeriod.Text("FiscalMonth")
            prmBizSource.Value = cboBizSource.Text("Fin_AR_BizSource_Code")
            ' Each amount is passed through clsExtended.IsDBNumberNull before it is sent as a
            ' Decimal parameter. The remarks go through IsDBStrNull.
            prmHistoricalAdjustment.Value = clsExtended.IsDBNumberNull(txtHistoricalAdjustment.Text)
            prmCurrent.Value = clsExtended.IsDBNumberNull(txtCurrent.Text)
            prmCurrentAmtForfeited.Value = clsExtended.IsDBNumberNull(txtCurrentAmtForfeited.Text)
            prmType.Value = clsExtended.IsDBNumberNull(txtUtilised.Text)
            prmRemarks.Value = clsExtended.IsDBStrNull(txtRemarks.Text)
            ' The audit entry is logged as "Insert" or "Update" to match the chosen procedure,
            ' using the source code, lookup text, year and period. A failed audit returns False
            ' before anything is written.
            If Not clsExtended.gf_AuditTrialInsert(sFormName, "", "", "", "", "", _
                            cboBizSource.Text("Code"), cboBizSource.Text, "", "", gCurrentYear, prmPeriod.Value, "", sAction, False) Then
                gf_SaveRecord = False
                Exit Function
            End If

            ' The key parameter is passed last for both procedures, after the common fields.
            Call gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sStoredProcedure, _
                    prmCompanyID, prmYear, prmPeriod, prmBizSource, _
                    prmHistoricalAdjustment, _
                    prmCurrent, prmCurrentAmtForfeited, _
                    prmType, prmRemarks, prmCode)

            gf_SaveRecord = True
        Catch ex As Exception
            ' Failure is set both before and after the error handler, so False is returned
            ' whatever the handler does.
            gf_SaveRecord = False
            gclsError.gf_ErrorHandler(ex, True)
            gf_SaveRecord = False
        End Try

    End Function

    ''' <summary>
    ''' Fills the ByRef strings with year, period, business source code and description for one key,
    ''' joining to M_AR_BizSource for the last two. If no row matches, the arguments keep their
    ''' incoming values.
    ''' </summary>
    Private Function gf_RetrieveExistingCode(ByRef sFinCode As String, ByRef sFiscalYear As String, ByRef sFiscalMonth As String, _
                                              ByRef sCode As String, ByRef sDescription As String) As Boolean

        'Purpose    : Retrieve the parameters for edit
        'Parameters : sFinCode-BP user id
        'Date       : 14-jan-09

        Dim odsData As DataSet
        Dim sSQL As String

        Try

            odsData = New DataSet

            ' The join means a row whose business source is missing from M_AR_BizSource returns
            ' nothing, and the arguments keep their values.
            sSQL = "SELECT FiscalYear, FiscalMonth, Code, B.Description " & _
                   "FROM Trx_AR_ReinvestmentAllowance_Deduct A WITH (NOLOCK) INNER JOIN M_AR_BizSource B WITH (NOLOCK) ON " & _
                   "     A.Fin_AR_BizSource_Code = B.Fin_AR_BizSource_Code " & _
                   "WHERE A.CompanyID = '" & Replace(gCompanyID, "'", "''") & "' AND Fin_AR_ReinvestmentAllowance_Deduct_Code = '" & Replace(sFinCode, "'", "''") & "'"
            odsData = gf_ExecuteDataset(sSQL)

            With odsData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            sFiscalYear = .Rows(0).Item("FiscalYear")
                            sFiscalMonth = .Rows(0).Item("FiscalMonth")
                            sCode = .Rows(0).Item("Code")
                            sDescription = .Rows(0).Item("Description")
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            ' Rethrowing leaves reporting to the caller's handler, here gf_DeleteRecord, so the
            ' error is reported once and the delete is abandoned.
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Given a row key, selects that row's period and business source in the two lookups through
    ''' ReturnID on the named key columns. It returns True whether or not a row was found, and False
    ''' only when an exception occurs.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, ByRef cboPeriod As FMerge_LookUp, ByRef cboBizSource As FMerge_LookUp) As Boolean

        'Purpose    : Retrieve data based on parameters selection
        'Parameters : 
        'Date       : 14-Jan-09

        Dim odsData As New DataSet
        Dim sSQL As String

        Try

            ' Only the key filters this query. Company and year are not part of the condition.
            sSQL = "SELECT FiscalMonth, Fin_AR_BizSource_Code " & _
                   "FROM Trx_AR_ReinvestmentAllowance_Deduct WITH (NOLOCK) " & _
                   "WHERE Fin_AR_ReinvestmentAllowance_Deduct_Code = '" & Replace(sFinCode, "'", "''") & "'"
            odsData = gf_ExecuteDataset(sSQL)

            With odsData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            cboPeriod.ReturnID(clsExtended.IsDBStrNull(.Rows(0).Item("FiscalMonth")), "FiscalMonth")
                            cboBizSource.ReturnID(clsExtended.IsDBStrNull(.Rows(0).Item("Fin_AR_BizSource_Code")), "Fin_AR_BizSource_Code")
                        End If
                    End With
                End If
            End With

            gf_RetrieveRecord = True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_RetrieveRecord = False
        End Try

    End Function

    ''' <summary>
    ''' The reverse of the overload above: given the period and the selected business source, writes
    ''' the matching row's key into sFinCode for the current company and year.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, ByRef sFiscalMonth As String, ByRef cboBizSource As FMerge_LookUp) As Boolean

        'Purpose    : Retrieve data based on parameters selection
        'Parameters : 
        'Date       : 14-jan-09
        Dim odsData As DataSet
        Dim sSQL As String

        Try

            gf_RetrieveRecord = True

            odsData = New DataSet

            ' Resetting first means sFinCode stays empty when no row matches, which sends a later
            ' gf_SaveRecord down the insert path. When a row is found, it takes the update path.
            sFinCode = ""

            sSQL = "SELECT Fin_AR_ReinvestmentAllowance_Deduct_Code FROM Trx_AR_ReinvestmentAllowance_Deduct WITH (NOLOCK) " & _
                   "WHERE CompanyID = '" & Replace(gCompanyID, "'", "''") & "' AND FiscalYear = '" & Replace(gCurrentYear, "'", "''") & "' AND " & _
                   "       FiscalMonth = '" & Replace(sFiscalMonth, "'", "''") & "' AND Fin_AR_BizSource_Code = '" & Replace(cboBizSource.Text("Fin_AR_BizSource_Code"), "'", "''") & "'"
            odsData = gf_ExecuteDataset(sSQL)

            With odsData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' If more than one row matched, only the first row's key is used.
                            sFinCode = .Rows(0).Item("Fin_AR_ReinvestmentAllowance_Deduct_Code")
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
    ''' Checks the "MultiTaxIncentive" form permission for UserGroupId. Save rights are checked when
    ''' blnIsSave is True and delete rights when it is False, and the helper's result is returned as
    ''' is.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean

        'Purpose    : Validate the user before form is load and also in save or delete
        'Parameters : 
        'Date       : 13-Jan-09
        Try

            gf_ValidateUserSecurities = True

            If blnIsSave Then
                gf_ValidateUserSecurities = gf_ValidateAllowSaveForm("MultiTaxIncentive", UserGroupId)
            Else
                gf_ValidateUserSecurities = gf_ValidateAllowDeleteForm("MultiTaxIncentive", UserGroupId)
            End If

        Catch ex As Exception
            ' Any exception counts as denied, and the error is reported with False.
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False
        End Try

    End Function


End Class
