' Maintains industrial adjustment allowance transactions for the company and fiscal year held in
' the globals gCompanyID and gCurrentYear, which scope nearly every query and stored procedure
' call here. The form-initialisation overload fills a summary grid and prepares the period and
' business source lookups, and the computation routine fills the form's number boxes from a stored
' procedure's output parameters plus the saved remarks. Saving and deleting go through stored
' procedures and write an audit-trail entry first, so a failed audit write stops the change.
' Callers are expected to run gf_Validate, which checks duplicates per company, year, period and
' business source, before gf_SaveRecord. The two retrieval overloads convert in opposite
' directions between a record code and its period and business source.
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient

''' <summary>
''' The working members are the Overloads further down, which take the form's controls by reference
''' and read from or write to them directly.
''' </summary>
Public Class clsTrxARIndustrialAdjustmentAllowance
    Inherits clsData

#Region "Function & Sub"

#Region "Inherit Function & Sub"

    Public Overrides Function gf_DeleteRecord() As Boolean
        '________________________________________________________________________________________
        'Objective  :   Actual deleting of record
        'Date       :   2006-08-20
        '________________________________________________________________________________________

    End Function

    Public Overrides Function gf_IntializeForm() As Boolean
        '________________________________________________________________________________________
        'Objective  :   Intialize tax relief list box
        'Date       :   2006-08-20
        '________________________________________________________________________________________

    End Function

    Public Overrides Function gf_RetrieveRecord() As DataSet
        '________________________________________________________________________________________
        'Objective  :   Retrieve actual value to be loaded on selected record
        'Date       :   2006-08-20
        '________________________________________________________________________________________

    End Function

    Public Overrides Function gf_SaveRecord() As Boolean
        '________________________________________________________________________________________
        'Objective  :   Save transaction record into database
        'Date       :   2006-08-20
        '________________________________________________________________________________________

    End Function

    Public Overrides Function gf_Validate() As Boolean
        '________________________________________________________________________________________
        'Objective  :   Checking before saving a record
        'Date       :   2006-08-20
        '________________________________________________________________________________________

    End Function

#End Region

#Region "General Function & Sub"

    '/____OnLoad(Intialize Form)______________________
    Public Overloads Function gf_IntializeForm(ByRef dgvSummary As DrateTix.FMerge_DataGridView_Ext, _
                                      ByRef txtYear As DrateTix.FMerge_TextBox, _
                                      ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                      ByRef lblPeriod As System.Windows.Forms.Label, _
                                      ByRef cboBizSource As DrateTix.FMerge_LookUp) As Boolean

        Dim dtsResult As DataSet
        Dim sSQLCmd As String

        ' Rows whose FiscalMonth converts to 99 are left out, and sorting on the integer value
        ' keeps periods in numeric order. A text sort would give 1, 10, 11, 2, while the cast
        ' gives 1, 2, ..., 10, 11.
        Try
            'Default Intialization
            sSQLCmd = "SELECT Fin_AR_IndustrialAdjAllowance_Code, " & _
                                "B.Code, B.Description, " & _
                                "FiscalMonth " & _
                    "FROM Trx_AR_IndustrialAdjustmentAllowance A WITH (NOLOCK) INNER JOIN M_AR_BizSource B WITH (NOLOCK) ON " & _
                        "     A.Fin_AR_BizSource_Code = B.Fin_AR_BizSource_Code " & _
                    "WHERE A.CompanyID = '" & Replace(gCompanyID, "'", "''") & "' AND " & _
                    "CAST(FiscalMonth as int)<> '99' AND " & _
                      "      FiscalYear = '" & Replace(gCurrentYear, "'", "''") & "' " & _
                    "ORDER BY CAST(A.FiscalMonth as int)"

            ' Quotes inside the global values are doubled before being placed in the SQL string
            ' literals, so a value such as O'Neil is sent as O''Neil and stays inside the literal.
            dtsResult = clsConnection.gf_ExecuteDataset(sSQLCmd)
            With dgvSummary.dgvData
                ' The grid binds to the first table, so the Columns lookups below depend on the
                ' exact column names in the SELECT list, and renaming or aliasing a column there
                ' makes those lookups fail at run time.
                .DataSource = dtsResult.Tables(0)
                .Refresh()
                ' The record key column is hidden but stays in the bound table, so it is still on
                ' each grid row without being shown to the user.
                .Columns("Fin_AR_IndustrialAdjAllowance_Code").Visible = False
                .Columns("Code").HeaderText = "Business Source Code"
                .Columns("Code").Width = 120
                .Columns("Description").HeaderText = "Business Source Description"
                .Columns("Description").Width = 220
                .Columns("FiscalMonth").HeaderText = "Period"
                .Columns("FiscalMonth").Width = 85
            End With

            ' The period and business source lookups are prepared only after the grid binding; if
            ' the summary query throws, the Catch is reached and neither lookup is set up.
            clsARExtended.gs_ARTranxInitializePeriod(txtYear, cboPeriod, lblPeriod)
            clsARExtended.gs_ARTranxInitializeBiz(cboBizSource, True, True)
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Function

    ''' <summary>
    ''' Sends four inputs (company, year, the given period and the business source chosen in the
    ''' lookup) to the computation procedure and gets fourteen outputs back, nine of which are
    ''' formatted into the form's number boxes. Remarks are then read from the saved transaction row
    ''' for the same keys.
    ''' </summary>
    Public Sub gs_RetrieveRecordIncludeBalBF(ByRef cboBizSource As DrateTix.FMerge_LookUp, _
                                                    ByRef sFiscalMonth As String, _
                                                    ByRef txtNetAdjIncome As DrateTix.FMerge_NumberBox, _
                                                    ByRef txtBalanceBF As DrateTix.FMerge_NumberBox, _
                                                    ByRef txtHistoricalAdjustment As DrateTix.FMerge_NumberBox, _
                                                    ByRef txtCurrent As DrateTix.FMerge_NumberBox, _
                                                    ByRef txtCurrentAmtForfeited As DrateTix.FMerge_NumberBox, _
                                                    ByRef txtUtilised As DrateTix.FMerge_NumberBox, _
                                                    ByRef txtBFCurrent As DrateTix.FMerge_NumberBox, _
                                                    ByRef txtBFAmtForfeited As DrateTix.FMerge_NumberBox, _
                                                    ByRef txtBFUtilised As DrateTix.FMerge_NumberBox, _
                                                    ByRef txtRemarks As DrateTix.FMerge_TextBox)

        Dim dts As DataSet
        Dim strProcedure As String
        Dim paraCompany, paraBfCurrent, paraBfAmtForfeit, paraBfUtilise, paraCompanyYear, paraCompanyMonth, paraCompanyCode, paraIAA_Utilise, paraIBA_Utilise, paraNetAdjIncome, paraAdjIncome, paraCurr, paraAmtForfeit, paraUtilise, paraHistoricalAdjustment, paraCurrentYear, paraAmountForfeithed, paraUtilised As SqlParameter
        Dim sSQLCmd As String
        ' Any error, including a failed procedure call, is reported to the user. Boxes filled
        ' before the failure keep their new values, and the rest keep whatever they showed before.
        Try
            dts = New DataSet

            'Set Parameter for stored procedure
            strProcedure = "Finproc_Trx_AR_IndustrialAdjustmentAllowance_Computation"
            ' Parameter names and types must match the procedure's declaration, because the
            ' outputs are read back from these same SqlParameter objects after the call.
            paraCompany = New SqlParameter("@sCompanyID", SqlDbType.NVarChar, 20)
            paraCompanyYear = New SqlParameter("@sYear", SqlDbType.NVarChar, 20)
            paraCompanyMonth = New SqlParameter("@sPeriod", SqlDbType.NVarChar, 20)
            ' The business source key is taken from the lookup by column name and sent as an Int,
            ' so the selected row must carry a numeric key or the call fails when it executes.
            paraCompanyCode = New SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.Int)
            paraNetAdjIncome = New SqlParameter("@nNetAdjIncome", SqlDbType.Float)
            paraAdjIncome = New SqlParameter("@nCapitalAllowance", SqlDbType.Float)
            paraIBA_Utilise = New SqlParameter("@nIBAUtilised", SqlDbType.Float)
            paraIAA_Utilise = New SqlParameter("@nIAAUtilised", SqlDbType.Float)
            paraCurr = New SqlParameter("@nStatutoryIncome", SqlDbType.Float)
            paraBfCurrent = New SqlParameter("@nBalanceBF ", SqlDbType.Float)
            paraBfAmtForfeit = New SqlParameter("@cbfHistoricalAdjustment", SqlDbType.Float)
            paraAmtForfeit = New SqlParameter("@cbfCurrentYear", SqlDbType.Float)
            paraUtilise = New SqlParameter("@cbfAmountForfeithed", SqlDbType.Float)
            paraBfUtilise = New SqlParameter("@cbfUtilised ", SqlDbType.Float)
            paraHistoricalAdjustment = New SqlParameter("@HistoricalAdjustment", SqlDbType.Float)
            paraCurrentYear = New SqlParameter("@CurrentYear", SqlDbType.Float)
            paraAmountForfeithed = New SqlParameter("@AmountForfeithed", SqlDbType.Float)
            paraUtilised = New SqlParameter("@Utilised ", SqlDbType.Float)

            'Assign value into stored procedure's parameter
            paraCompany.Value = gCompanyID
            paraCompanyYear.Value = gCurrentYear
            paraCompanyMonth.Value = sFiscalMonth
            paraCompanyCode.Value = cboBizSource.Text("Fin_AR_BizSource_Code")
            ' Every value parameter from here on is marked Output, so ADO.NET sends it without a
            ' value and fills its Value once the procedure completes.
            paraNetAdjIncome.Direction = ParameterDirection.Output
            paraAdjIncome.Direction = ParameterDirection.Output
            paraIBA_Utilise.Direction = ParameterDirection.Output
            paraIAA_Utilise.Direction = ParameterDirection.Output
            paraCurr.Direction = ParameterDirection.Output
            paraBfCurrent.Direction = ParameterDirection.Output
            paraBfAmtForfeit.Direction = ParameterDirection.Output
            paraAmtForfeit.Direction = ParameterDirection.Output
            paraUtilise.Direction = ParameterDirection.Output
            paraBfUtilise.Direction = ParameterDirection.Output
            paraHistoricalAdjustment.Direction = ParameterDirection.Output
            paraCurrentYear.Direction = ParameterDirection.Output
            paraAmountForfeithed.Direction = ParameterDirection.Output
            paraUtilised.Direction = ParameterDirection.Output
            ' One call runs the procedure, and the output values are then available on the
            ' parameter objects passed to it.
            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, strProcedure, paraCompany, paraCompanyYear, paraCompanyMonth, paraCompanyCode, paraNetAdjIncome, paraAdjIncome, paraIBA_Utilise, paraIAA_Utilise, paraCurr, paraBfCurrent, paraBfAmtForfeit, paraAmtForfeit, paraUtilise, paraBfUtilise, paraHistoricalAdjustment, paraCurrentYear, paraAmountForfeithed, paraUtilised)

            'Display value into form
            txtNetAdjIncome.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(paraNetAdjIncome.Value), False)
            txtBalanceBF.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(paraBfCurrent.Value), False)
            txtHistoricalAdjustment.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(paraHistoricalAdjustment.Value), False)
            txtCurrent.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(paraCurrentYear.Value), False)
            txtCurrentAmtForfeited.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(paraAmountForfeithed.Value), False)
            txtUtilised.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(paraUtilised.Value), False)
            txtBFCurrent.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(paraAmtForfeit.Value), False)
            txtBFAmtForfeited.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(paraUtilise.Value), False)
            txtBFUtilised.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(paraBfUtilise.Value), False)

            ' FiscalMonth is cast to int and compared with the quoted period, so SQL Server
            ' converts the period text to a number. A stored month of '03' therefore matches a
            ' passed period of '3', and a period that is not numeric raises a conversion error
            ' that goes to the Catch.
            sSQLCmd = "SELECT Description " & _
                       "FROM Trx_AR_IndustrialAdjustmentAllowance WITH (NOLOCK) " & _
                       "WHERE CompanyID ='" & Replace(gCompanyID, "'", "''") & "' AND " & _
                       "FiscalYear ='" & Replace(gCurrentYear, "'", "''") & "' AND " & _
                       "      CAST(FiscalMonth as int)='" & Replace(sFiscalMonth, "'", "''") & "' AND " & _
                       "      Fin_AR_BizSource_Code = '" & Replace(cboBizSource.Text("Fin_AR_BizSource_Code"), "'", "''") & "'"
            dts = clsConnection.gf_ExecuteDataset(sSQLCmd)
            With dts
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' This Description column is the same field gf_SaveRecord writes from
                            ' the remarks box, so the remarks come back exactly as they were
                            ' saved.
                            txtRemarks.Text = .Rows(0).Item("Description")
                        Else
                            ' When there is no saved row for this period and business source, the
                            ' remarks box is cleared so it does not keep the text of an earlier
                            ' selection.
                            txtRemarks.Text = ""
                        End If
                    End With
                End If
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Sub

    '/____Validations__________________________________________
    Public Overloads Function gf_Validate(ByRef ErrorProvider As ErrorProvider, _
                                ByRef sFinCode As String, _
                                ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                ByRef cboBizSource As DrateTix.FMerge_LookUp) As Boolean

        ' Checks run in a fixed order: the receivables profile, then the period (only when not in
        ' yearly mode), then the business source, then duplicates. The first check that fails
        ' marks its control or shows a message and returns False, so later checks are skipped.
        Dim dtsResult As DataSet
        Dim sSQLCmd As String

        Try
            ' The result starts as True, so reaching the end without an early Return counts as
            ' passing.
            gf_Validate = True

            'Set if no error
            ErrorProvider.Clear()

            dtsResult = New DataSet

            'Check if Account Profile is exists
            If clsExtended.gf_DetermineIsARProfileExists() = False Then
                ' A missing profile is reported in a message box instead of the ErrorProvider
                ' because it belongs to no single control on the form.
                gclsError.gf_ErrorHandler("NoARProfile", MessageBoxButtons.OK, MessageBoxIcon.Error, True)
                Return False
            End If

            ' The period is required only when the transaction year type is not "YEAR"; in yearly
            ' mode an empty period box is accepted.
            If gTransactionYearType <> "YEAR" Then
                If cboPeriod.Text.Trim = "" Then
                    ErrorProvider.SetError(cboPeriod, clsError.resourcesError.GetString("InvARPeriod"))
                    Return False
                End If
            End If

            ' The shared business source check marks its own error on the lookup, so this method
            ' only needs to stop here.
            If Not clsARExtended.gf_ARTranxValidatedBiz(ErrorProvider, cboBizSource) Then Return False

            'Check duplicate record
            sSQLCmd = "SELECT * " & _
                        "FROM Trx_AR_IndustrialAdjustmentAllowance WITH (NOLOCK) " & _
                        "WHERE CompanyID = '" & Replace(gCompanyID, "'", "''") & "' AND " & _
                        "FiscalYear = '" & Replace(gCurrentYear, "'", "''") & "' AND " & _
                        "      FiscalMonth = '" & Replace(cboPeriod.Text("FiscalMonth"), "'", "''") & "' AND " & _
                        "      Fin_AR_BizSource_Code = '" & Replace(cboBizSource.Text("Fin_AR_BizSource_Code"), "'", "''") & "'"
            ' When an existing record is being edited, its own code is excluded so it does not
            ' count as a duplicate of itself. For example, editing record 15 for period 3 and
            ' source X ignores row 15, but another row 22 with the same keys still fails the
            ' check.
            If sFinCode <> "" Then
                sSQLCmd = sSQLCmd & " AND Fin_AR_IndustrialAdjAllowance_Code <> '" & Replace(sFinCode, "'", "''") & "'"
            End If
            ' Unlike the remarks query, this query compares FiscalMonth as text, so the period key
            ' from the lookup must match the stored text exactly.
            dtsResult = clsConnection.gf_ExecuteDataset(sSQLCmd)
            With dtsResult
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' The period box is marked only in monthly mode, following the rule
                            ' above; the business source box is marked for every duplicate.
                            If gTransactionYearType <> "YEAR" Then
                                ErrorProvider.SetError(cboPeriod, clsError.resourcesError.GetString("InvalidDuplicateRecords"))
                            End If
                            ErrorProvider.SetError(cboBizSource, clsError.resourcesError.GetString("InvalidDuplicateRecords"))
                            Return False
                        End If
                    End With
                End If
            End With
        Catch ex As Exception
            ' Any error during validation returns False, so a save that depends on this check does
            ' not go ahead.
            gclsError.gf_ErrorHandler(ex, False)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' With an empty code, Exit Try skips everything and the function returns False, the default
    ''' for a Boolean function, so nothing is deleted and no audit entry is written.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef sFinCode As String, ByRef sFormName As String) As Boolean
        '________________________________________________________________________________________
        'Objective  :   Actual deleting of record
        'Date       :   2007-05-17
        '________________________________________________________________________________________
        Const sProcName As String = "Finproc_Trx_AR_IndustrialAdjustmentAllowanceDelete"
        Dim spCode As SqlParameter

        Dim strFiscalYear As String, strFiscalMonth As String
        Dim strCode As String, strDescription As String

        Try
            strFiscalYear = "" : strFiscalMonth = ""
            strCode = "" : strDescription = ""
            If sFinCode = "" Then Exit Try

            'Establish parameter
            spCode = New SqlParameter("@Fin_AR_IndustrialAdjAllowance_Code", SqlDbType.Int)
            spCode.Value = sFinCode

            ' Year, month, business source code and description are looked up before the delete,
            ' while the row still exists, so they can go into the audit entry. An error here goes
            ' to the Catch below, and neither the audit entry nor the delete happens.
            Call gf_RetrieveExistingCode(sFinCode, strFiscalYear, strFiscalMonth, strCode, strDescription)

            ' The audit entry is written before the delete procedure runs; if it fails, the method
            ' returns False and the record is kept.
            If clsExtended.gf_AuditTrialInsert(sFormName, "", "", "", "", "", strCode, strDescription, "", "", strFiscalYear, strFiscalMonth, "", "Delete", False) = False Then Return False

            'Execute stored procedure for deletion
            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sProcName, spCode)
            ' True is returned only after the delete procedure call comes back without throwing.
            Return True
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            Return False
        End Try
    End Function

    '/____Insert or Update record______________________________
    Public Overloads Function gf_SaveRecord(ByRef sFinCode As String, _
                                        ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                        ByRef cboBizSource As DrateTix.FMerge_LookUp, _
                                        ByRef txtHistoricalAdjustment As DrateTix.FMerge_NumberBox, _
                                        ByRef txtCurrent As DrateTix.FMerge_NumberBox, _
                                        ByRef txtCurrentAmtForfeited As DrateTix.FMerge_NumberBox, _
                                        ByRef txtUtilised As DrateTix.FMerge_NumberBox, _
                                        ByRef txtRemarks As DrateTix.FMerge_TextBox, _
                                        ByRef sFormName As String) As Boolean
        '________________________________________________________________________________________
        'Objective  :   After validate user input, save it into database
        'Date       :   2007-05-15
        '________________________________________________________________________________________

        Dim spCompanyID, spFiscalYear, spFiscalMonth, spCode, spHistoricalAdjustment, spCurrentYear, spAmountForfeithed, spUtilised, spDescription, sReturnCode As SqlParameter
        Dim sModuleName As String
        Dim sMethod As String

        ' An empty sFinCode means a new record and selects the insert procedure; any other value
        ' selects the update procedure for that record. Both branches leave their extra parameter
        ' in sReturnCode, so one execute call below serves both.
        Try
            sMethod = ""

            ' The company is sent as an Int here, although the queries above quote it as text, so
            ' gCompanyID must hold numeric text or the call fails when it executes.
            spCompanyID = New SqlParameter("@CompanyID", SqlDbType.Int)
            spFiscalYear = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            spFiscalMonth = New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            spCode = New SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.Int)
            spHistoricalAdjustment = New SqlParameter("@HistoricalAdjustment", SqlDbType.Decimal)
            spCurrentYear = New SqlParameter("@CurrentYear", SqlDbType.Decimal)
            spAmountForfeithed = New SqlParameter("@AmountForfeithed", SqlDbType.Decimal)
            spUtilised = New SqlParameter("@Utilised", SqlDbType.Decimal)
            spDescription = New SqlParameter("@Description", SqlDbType.NVarChar, 100)
            sReturnCode = New SqlParameter("@Fin_AR_Trx_ReturnCode", SqlDbType.Int)

            If sFinCode = "" Then
                'Insert record
                sModuleName = "Finproc_Trx_AR_IndustrialAdjustmentAllowanceInsert"
                ' On insert, the extra parameter is an output that the insert procedure fills when
                ' it runs.
                sReturnCode.Direction = ParameterDirection.Output
                sReturnCode.Value = ""

                sReturnCode.Value = 0
                sMethod = "Insert"
            Else
                'Update record
                sModuleName = "Finproc_Trx_AR_IndustrialAdjustmentAllowanceUpdate"
                ' On update, a new parameter object replaces the output one and carries the record
                ' key as an input, in the same position in the argument list.
                sReturnCode = New SqlParameter("@Fin_AR_IndustrialAdjAllowance_Code", SqlDbType.Int)
                sReturnCode.Value = sFinCode
                sMethod = "Update"
            End If

            spCompanyID.Value = gCompanyID
            spFiscalYear.Value = gCurrentYear
            ' Period and business source are read from the lookups by column name, the same keys
            ' that gf_Validate used in its duplicate check.
            spFiscalMonth.Value = cboPeriod.Text("FiscalMonth")
            spCode.Value = cboBizSource.Text("Fin_AR_BizSource_Code")
            spHistoricalAdjustment.Value = clsExtended.IsDBNumberNull(txtHistoricalAdjustment.Text)
            spCurrentYear.Value = clsExtended.IsDBNumberNull(txtCurrent.Text)
            spAmountForfeithed.Value = clsExtended.IsDBNumberNull(txtCurrentAmtForfeited.Text)
            spUtilised.Value = clsExtended.IsDBNumberNull(txtUtilised.Text)
            spDescription.Value = clsExtended.IsDBStrNull(txtRemarks.Text)

            ' The audit entry records the business source code and display text, the year, the
            ' period and whether this is an Insert or an Update. It is written before the save,
            ' and if it fails, nothing is saved.
            If clsExtended.gf_AuditTrialInsert(sFormName, "", "", "", "", "", cboBizSource.Text("Code"), cboBizSource.Text, "", "", gCurrentYear, spFiscalMonth.Value, "", sMethod, False) = False Then Return False

            ' Values in the remarks and amount boxes are sent as they stand; the derived figures
            ' shown by gs_RetrieveRecordIncludeBalBF are not saved here.
            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sModuleName, spCompanyID, spFiscalYear, spFiscalMonth, spCode, spHistoricalAdjustment, spCurrentYear, spAmountForfeithed, spUtilised, spDescription, sReturnCode)

            Return True
        Catch ex As Exception
            gf_SaveRecord = False
            gclsError.gf_ErrorHandler(ex, True)
            Return False
        End Try
    End Function

#End Region

#End Region

#Region "Specific Functions & Sub"

#Region "RetrieveRecord_ExistingCode"

    ''' <summary>
    ''' Private helper for gf_DeleteRecord, which uses only the ByRef outputs and ignores the return
    ''' value.
    ''' </summary>
    Private Function gf_RetrieveExistingCode(ByRef sFinCode As String, ByRef sFiscalYear As String, ByRef sFiscalMonth As String, _
                                                                ByRef sCode As String, ByRef sDescription As String) As Boolean
        '___________________________________________________________________
        'Objective  :   Retrieve actual value to be loaded on selected record
        'Date       :   2007-05-11
        '___________________________________________________________________

        Dim dtsResult As DataSet
        Dim sSQLCmd As String
        Try

            ' Errors are passed up to the caller, so gf_DeleteRecord reports them and does not
            ' delete. If no row is found, the ByRef outputs keep the values the caller passed in.
            dtsResult = New DataSet
            'Load data from database
            sSQLCmd = "SELECT FiscalYear, FiscalMonth, Code, B.Description " & _
                                "FROM Trx_AR_IndustrialAdjustmentAllowance A WITH (NOLOCK) INNER JOIN M_AR_BizSource B WITH (NOLOCK) ON " & _
                                    "     A.Fin_AR_BizSource_Code = B.Fin_AR_BizSource_Code " & _
                                "WHERE A.CompanyID = '" & Replace(gCompanyID, "'", "''") & "' AND " & _
                                    "Fin_AR_IndustrialAdjAllowance_Code = '" & Replace(sFinCode, "'", "''") & "'"
            ' The inner join means a record whose business source no longer exists in
            ' M_AR_BizSource returns no row, and the outputs then keep the values the caller
            ' passed in.
            dtsResult = clsConnection.gf_ExecuteDataset(sSQLCmd)
            With dtsResult
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' Only the first row is read, since a record code and company together
                            ' select a single transaction.
                            sFiscalYear = .Rows(0).Item("FiscalYear")
                            sFiscalMonth = .Rows(0).Item("FiscalMonth")
                            sCode = .Rows(0).Item("Code")
                            sDescription = .Rows(0).Item("Description")
                        End If
                    End With
                End If
            End With
        Catch ex As Exception
            Throw
        End Try
    End Function

#End Region

    '/____Retrieve record______________________________
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, _
                                            ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                            ByRef cboBizSource As DrateTix.FMerge_LookUp) As Boolean
        '________________________________________________________________________________________
        'Objective  :   Retrieve actual value to be loaded on selected record
        'Date       :   2006-08-20
        '________________________________________________________________________________________

        Dim dtsResult As DataSet
        Dim sSQLCmd As String

        ' Selects the saved period and business source of a record in the two lookups by key. The
        ' record is found by its code alone, without the company filter used elsewhere.
        Try
            dtsResult = New DataSet

            'Get record details
            sSQLCmd = "SELECT FiscalMonth, Fin_AR_BizSource_Code " & _
                        "FROM Trx_AR_IndustrialAdjustmentAllowance WITH (NOLOCK) " & _
                        "WHERE Fin_AR_IndustrialAdjAllowance_Code = '" & Replace(sFinCode, "'", "''") & "'"
            dtsResult = clsConnection.gf_ExecuteDataset(sSQLCmd)
            With dtsResult
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' ReturnID is given the stored key and the name of the lookup column
                            ' to match it against; the value goes through IsDBStrNull before it is
                            ' passed in.
                            cboPeriod.ReturnID(clsExtended.IsDBStrNull(.Rows(0).Item("FiscalMonth")), "FiscalMonth")
                            cboBizSource.ReturnID(clsExtended.IsDBStrNull(.Rows(0).Item("Fin_AR_BizSource_Code")), "Fin_AR_BizSource_Code")
                        End If
                    End With
                End If
            End With
            ' True is returned even when no row matches, and in that case the lookups keep their
            ' current selection.
            Return True
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Works in the reverse direction from the overload above: it finds the record code for a
    ''' period and business source. For example, if period '04' and source 7 have no row, sFinCode
    ''' stays empty and a later gf_SaveRecord inserts, but if row 15 matches, sFinCode becomes "15"
    ''' and the save updates it.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, ByRef sFiscalMonth As String, ByRef cboBizSource As DrateTix.FMerge_LookUp) As Boolean
        '________________________________________________________________________________________
        'Objective  :   Retrieve actual value to be loaded on selected record
        'Date       :   2006-08-20
        '________________________________________________________________________________________
        Dim dtsResult As DataSet
        Dim sSQLCmd As String
        Try
            ' The result is True unless an error occurs, so a missing record is reported only
            ' through the empty sFinCode, not through the return value.
            gf_RetrieveRecord = True

            dtsResult = New DataSet
            ' The code is cleared first so that a stale value from the caller cannot remain when
            ' no row is found.
            sFinCode = ""

            'Get record details
            sSQLCmd = "SELECT Fin_AR_IndustrialAdjAllowance_Code " & _
                        "FROM Trx_AR_IndustrialAdjustmentAllowance WITH (NOLOCK) " & _
                        "WHERE CompanyID = '" & Replace(gCompanyID, "'", "''") & "' AND " & _
                        "FiscalYear = '" & Replace(gCurrentYear, "'", "''") & "' AND " & _
                        "      FiscalMonth = '" & Replace(sFiscalMonth, "'", "''") & "' AND " & _
                        "Fin_AR_BizSource_Code = '" & Replace(cboBizSource.Text("Fin_AR_BizSource_Code"), "'", "''") & "'"
            dtsResult = clsConnection.gf_ExecuteDataset(sSQLCmd)
            With dtsResult
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' Only the first row is used. The duplicate check in gf_Validate keeps
                            ' one row per company, year, period and business source for records
                            ' saved after validation.
                            sFinCode = .Rows(0).Item("Fin_AR_IndustrialAdjAllowance_Code")
                        End If
                    End With
                End If
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            Return False
        End Try
    End Function

#Region "ValidationUpdateSecurities"

    ''' <summary>
    ''' A True argument checks the right to insert or update, and False checks the right to delete.
    ''' Both checks use the same form key and the logged-in user's group.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean
        '____________________________________________________________________________________________
        'Objective  :   Validate User Access Right
        'Date       :   2007-05-15
        '____________________________________________________________________________________________
        Try
            gf_ValidateUserSecurities = True

            If blnIsSave = True Then
                'Insert/Update User Access
                gf_ValidateUserSecurities = gf_ValidateAllowSaveForm("MultiTaxIncentive", UserGroupId)
            Else
                'Delete User Access
                gf_ValidateUserSecurities = gf_ValidateAllowDeleteForm("MultiTaxIncentive", UserGroupId)
            End If
        Catch ex As Exception
            ' An error while checking rights returns False, so the action is refused rather than
            ' allowed.
            gclsError.gf_ErrorHandler(ex, False)
            Return False
        End Try
    End Function

#End Region

#End Region

End Class
