' Reads and writes capital allowance utilisation records for a company, each keyed by fiscal year,
' period and business source. The global gCompanyID and gCurrentYear scope most of the queries
' here. The period-and-source overload of gf_RetrieveRecord turns that key into a record code and
' leaves an empty code when none exists. An empty code makes gf_SaveRecord insert and
' gf_DeleteRecord do nothing; a filled code makes save update and delete remove that row.
' gf_Validate's duplicate check uses the same key, so at most one row per key is added through
' this class. Save and delete both write an audit-trail entry first and stop if that fails.
Imports System.Data
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Text
Imports System.Windows.Forms.VisualStyles
Imports System.Xml.XPath
Imports FMergeWizard.clsWizard

''' <summary>
''' Data class for the utilisation form; the real work is in the Overloads methods, which read from
''' and write to the form controls passed to them ByRef.
''' </summary>
Public Class clsTrxARUtilisationCA
    Inherits clsData

#Region "Function"

    ''' <summary>
    ''' The parameterless base overrides have empty bodies, so each Boolean one returns the default
    ''' False; callers must use the overloads that take the form controls.
    ''' </summary>
    Public Overrides Function gf_DeleteRecord() As Boolean

    End Function

    Public Overrides Function gf_IntializeForm() As Boolean

    End Function

    ''' <summary>
    ''' Empty body, so this override returns Nothing rather than a DataSet.
    ''' </summary>
    Public Overrides Function gf_RetrieveRecord() As System.Data.DataSet

    End Function

    Public Overrides Function gf_SaveRecord() As Boolean

    End Function

    Public Overrides Function gf_Validate() As Boolean

    End Function

    ''' <summary>
    ''' Every value built here goes to SQL Server as NVarChar, even for integer columns such as the
    ''' business source code, so the server converts it when comparing; non-numeric text for such a
    ''' column raises a conversion error in the query.
    ''' </summary>
    Private Function gf_CreateTextParameter(ByVal sName As String, ByVal sValue As String) As SqlParameter
        Dim sParam As New SqlParameter(sName, SqlDbType.NVarChar)
        ' The two-argument If returns sValue unless it is Nothing, so a missing value is sent as
        ' an empty string, not as DBNull, and matches only rows holding empty text.
        sParam.Value = If(sValue, "")
        Return sParam
    End Function

    ''' <summary>
    ''' Binds the summary grid to every record of the current company and year, then prepares the
    ''' year, period and business source controls; any error is reported through gclsError and ends
    ''' the method.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef dgvSummary As DrateTix.FMerge_DataGridView_Ext, _
                                     ByRef txtYear As DrateTix.FMerge_TextBox, _
                                     ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                     ByRef lblPeriod As Label, _
                                     ByRef cboBizSource As DrateTix.FMerge_LookUp) As Boolean
        'Purpose    : This procedure will initialize the dgvSummary when the page is first load
        Dim dsData As DataSet
        Dim sSQL As String

        Try
            ' The join supplies the business source code and description for display. CAST puts
            ' periods in numeric order, because FiscalMonth is text and text order would put "10"
            ' before "2".
            sSQL = "SELECT Fin_AR_UtilisationCA_Code, B.Code, B.Description, FiscalMonth " & _
                   "FROM Trx_AR_UtilisationCA A WITH (NOLOCK) INNER JOIN M_AR_BizSource B WITH (NOLOCK) ON " & _
                   "     A.Fin_AR_BizSource_Code = B.Fin_AR_BizSource_Code " & _
                   "WHERE A.CompanyID = @CompanyID " & _
                   "AND FiscalYear = @FiscalYear " & _
                   "ORDER BY CAST(FiscalMonth AS int), B.Code"
            ' Despite its name, the helper runs plain SQL here because CommandType.Text is passed.
            dsData = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, sSQL, _
                                                                    gf_CreateTextParameter("@CompanyID", gCompanyID), _
                                                                    gf_CreateTextParameter("@FiscalYear", gCurrentYear))

            ' The columns are generated from the bound table, so the names used below must match
            ' the SELECT list exactly; renaming a selected column breaks these lookups.
            With dgvSummary.dgvData
                .DataSource = dsData.Tables(0)
                .Refresh()
                ' The record code stays in the grid, hidden, so a selected row can still be tied
                ' back to its record.
                .Columns("Fin_AR_UtilisationCA_Code").Visible = False
                .Columns("Code").HeaderText = "Business Source Code"
                .Columns("Code").Width = 120
                .Columns("Description").HeaderText = "Business Source Description"
                .Columns("Description").Width = 220
                .Columns("FiscalMonth").HeaderText = "Period"
                .Columns("FiscalMonth").Width = 85
            End With

            ' Runs only after the grid is bound, so a grid error skips lookup setup as well.
            Call gs_ARTranxInitializePeriod(txtYear, cboPeriod, lblPeriod)
            Call gs_ARTranxInitializeBiz(cboBizSource, True, True)

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
        End Try

    End Function

    ''' <summary>
    ''' Fills the brought-forward and allowance boxes for one business source and period, then
    ''' recomputes net adjusted income. An error is reported; the boxes not yet filled keep whatever
    ''' they showed before.
    ''' </summary>
    Public Sub gs_RetrieveRecordIncludeBalBF(ByRef cboBizSource As DrateTix.FMerge_LookUp, _
                                             ByRef sFiscalMonth As String, _
                                             ByRef txtCABF As DrateTix.FMerge_NumberBox, _
                                             ByRef txtHistBalanceBFAdj As DrateTix.FMerge_NumberBox, _
                                             ByRef txtNetBalancing As DrateTix.FMerge_NumberBox, _
                                             ByRef txtIA As DrateTix.FMerge_NumberBox, _
                                             ByRef txtAA As DrateTix.FMerge_NumberBox, _
                                             ByRef txtBFCAForfeited As DrateTix.FMerge_NumberBox, _
                                             ByRef txtCurrentCAForfeited As DrateTix.FMerge_NumberBox, _
                                             ByRef txtBFCAUtilised As DrateTix.FMerge_NumberBox, _
                                             ByRef txtCurrentCAUtilised As DrateTix.FMerge_NumberBox, _
                                             ByRef txtBFIBA As DrateTix.FMerge_NumberBox, _
                                             ByRef txtCurrentIBA As DrateTix.FMerge_NumberBox, _
                                             ByRef txtNetAdjIncome As DrateTix.FMerge_NumberBox, _
                                             ByRef txtTransferCA As DrateTix.FMerge_NumberBox)
        '-------------------------------------------------------------------------------
        'Date       : 04/04/2011
        '-------------------------------------------------------------------------------
        Dim dsData As New DataSet
        ' The procedure name is passed as text, and its five parameters are bound by name because
        ' the command type is StoredProcedure.
        Dim sSPName As String
        Dim sParam1, sParam2, sParam3, sParam4, sParam5 As SqlParameter
        Dim lCnt As Integer

        Try
            sSPName = "Finproc_Rpt_AR_SummaryeCapitalAllowances"
            sParam1 = New SqlParameter("@sYear", SqlDbType.NVarChar, 20)
            sParam2 = New SqlParameter("@sPeriod", SqlDbType.NVarChar, 20)
            sParam3 = New SqlParameter("@sCompanyID", SqlDbType.NVarChar, 20)
            sParam4 = New SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.Int)
            sParam5 = New SqlParameter("@bReturnResult", SqlDbType.Bit)

            sParam1.Value = gCurrentYear
            sParam2.Value = sFiscalMonth
            sParam3.Value = gCompanyID
            ' The lookup's indexed Text gives the named column of the selected item; the Int
            ' parameter converts that text only when the command executes, so a non-numeric value
            ' fails there and lands in the Catch.
            sParam4.Value = cboBizSource.Text("Fin_AR_BizSource_Code")
            ' Sets the Bit parameter to 1 (true).
            sParam5.Value = 1

            dsData = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.StoredProcedure, sSPName, sParam1, sParam2, sParam3, sParam4, sParam5)
            With dsData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' Each row carries a DataType tag and is matched by tag, so row order
                            ' does not matter. If a tag appears twice, the later row overwrites
                            ' the box. Unknown tags are ignored, and a box whose tag is missing
                            ' keeps its previous text.
                            For lCnt = 0 To .Rows.Count - 1
                                If .Rows(lCnt)("DataType") = "CABF" Then
                                    ' FormatNumber's second argument is the number of decimal
                                    ' places, and False converts to 0. For example, 1234.56 is
                                    ' shown as "1,235" with the regional grouping, and
                                    ' gf_SaveRecord later parses these same boxes.
                                    txtCABF.Text = FormatNumber(IsDBNumberNull(.Rows(lCnt)("Total")), False)
                                ElseIf .Rows(lCnt)("DataType") = "HISADJ" Then
                                    txtHistBalanceBFAdj.Text = FormatNumber(IsDBNumberNull(.Rows(lCnt)("Total")), False)
                                ElseIf .Rows(lCnt)("DataType") = "NETBAL" Then
                                    txtNetBalancing.Text = FormatNumber(IsDBNumberNull(.Rows(lCnt)("Total")), False)
                                ElseIf .Rows(lCnt)("DataType") = "IA" Then
                                    txtIA.Text = FormatNumber(IsDBNumberNull(.Rows(lCnt)("Total")), False)
                                ElseIf .Rows(lCnt)("DataType") = "AA" Then
                                    txtAA.Text = FormatNumber(IsDBNumberNull(.Rows(lCnt)("Total")), False)
                                ' Tags are compared as written, so each one must match the
                                ' procedure's DataType value letter for letter.
                                ElseIf .Rows(lCnt)("DataType") = "CAFORFEITHED" Then
                                    ' For the forfeited, utilised and IBA rows, LinktoCASchedule
                                    ' (the year's earlier periods) fills the brought-forward box and
                                    ' CAManual (the period's own) the current box; the other types use Total.
                                    txtBFCAForfeited.Text = FormatNumber(IsDBNumberNull(.Rows(lCnt)("LinktoCASchedule")), False)
                                    txtCurrentCAForfeited.Text = FormatNumber(IsDBNumberNull(.Rows(lCnt)("CAManual")), False)
                                ElseIf .Rows(lCnt)("DataType") = "CAUtilised" Then
                                    txtBFCAUtilised.Text = FormatNumber(IsDBNumberNull(.Rows(lCnt)("LinktoCASchedule")), False)
                                    txtCurrentCAUtilised.Text = FormatNumber(IsDBNumberNull(.Rows(lCnt)("CAManual")), False)
                                ElseIf .Rows(lCnt)("DataType") = "IBAUtilised" Then
                                    txtBFIBA.Text = FormatNumber(IsDBNumberNull(.Rows(lCnt)("LinktoCASchedule")), False)
                                    txtCurrentIBA.Text = FormatNumber(IsDBNumberNull(.Rows(lCnt)("CAManual")), False)
                                ' The transfer amount is only shown; gf_SaveRecord takes no
                                ' transfer box, just as it takes none of the brought-forward
                                ' boxes.
                                ElseIf .Rows(lCnt)("DataType") = "TransferCA" Then
                                    txtTransferCA.Text = FormatNumber(IsDBNumberNull(.Rows(lCnt)("Total")), False)
                                End If
                            Next
                        End If
                    End With
                End If
            End With

            ' Runs only after the boxes are filled. The procedure receives only the keys, so the
            ' figure comes from stored data and not from any unsaved edits in the boxes.
            Call getNetAdjustedIncome(sFiscalMonth, cboBizSource, txtNetAdjIncome)

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Asks the computation procedure for net adjusted income of one business source and period.
    ''' An error is reported and the box is left unchanged.
    ''' </summary>
    Private Sub getNetAdjustedIncome(ByRef sFiscalMonth As String, ByRef cboBizSource As DrateTix.FMerge_LookUp, ByRef txtNetAdjIncome As DrateTix.FMerge_NumberBox)
        '-------------------------------------------------------------------------------
        'Purpose    : Get AR Utilisation Net Adjusted Income
        'Parameters : By Reference 
        'Date       : 12/04/2011
        'Change     : Modified to retrieve AR Utilisation Capital Allowances values. 
        '             ref. Design on AR Utilisation Capital Allowances.doc
        '-------------------------------------------------------------------------------
        Dim sSPName As String
        Dim sParam1, sParam2, sParam3, sParam4, sParam5 As SqlParameter

        Try

            sSPName = "Finproc_Trx_AR_UtilisationCA_Computation"
            ' The parameters are given in a different order than in the report call above; this
            ' works because SqlClient binds stored procedure parameters by name.
            sParam1 = New SqlParameter("@sYear", SqlDbType.NVarChar, 20)
            sParam2 = New SqlParameter("@sCompanyID", SqlDbType.NVarChar, 20)
            sParam3 = New SqlParameter("@sPeriod", SqlDbType.NVarChar, 20)
            sParam4 = New SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.Int)
            ' An output parameter of variable-length type needs an explicit size; the value comes
            ' back as text of at most 25 characters and is converted for display afterwards.
            sParam5 = New SqlParameter("@nNetAdjIncomeRtn", SqlDbType.NVarChar, 25)

            sParam1.Value = gCurrentYear
            sParam2.Value = gCompanyID
            sParam3.Value = sFiscalMonth
            sParam4.Value = cboBizSource.Text("Fin_AR_BizSource_Code")
            ' Marks the parameter as Output, so its Value is only meaningful after the procedure
            ' has run.
            sParam5.Direction = ParameterDirection.Output

            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, _
                                                    sSPName, _
                                                    sParam1, _
                                                    sParam2, _
                                                    sParam3, _
                                                    sParam4, _
                                                    sParam5)

            ' Reads the value the procedure wrote into the output parameter and shows it with no
            ' decimal places, like the other boxes.
            txtNetAdjIncome.Text = FormatNumber(IsDBNumberNull(sParam5.Value), False)

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Checks run in order and stop at the first failure: AR profile exists, period chosen when
    ''' periods are used, business source valid, then no other record with the same key. Returns
    ''' True only when all of them pass.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef ErrorProvider As System.Windows.Forms.ErrorProvider, _
                                ByRef sFinCode As String, _
                                ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                ByRef cboBizSource As DrateTix.FMerge_LookUp) As Boolean
        Dim dsData As DataSet
        Dim sSQL As String
        Dim lstParams As New List(Of SqlParameter)

        Try
            ' Starts from True so that reaching the end without a failed check returns success.
            gf_Validate = True
            ' Clears marks left by an earlier run, so only the errors found now are shown.
            ErrorProvider.Clear()
            dsData = New DataSet

            If gf_DetermineIsARProfileExists() = False Then
                gclsError.gf_ErrorHandler("NoARProfile", MessageBoxButtons.OK, MessageBoxIcon.Error)
                gf_Validate = False
                Exit Function
            End If

            ' When the transaction year type is "YEAR", no period has to be chosen.
            If gTransactionYearType <> "YEAR" Then
                If cboPeriod.Text.Trim = "" Then
                    ErrorProvider.SetError(cboPeriod, resourcesError.GetString("InvARPeriod"))
                    gf_Validate = False
                    Exit Function
                End If
            End If

            If Not gf_ARTranxValidatedBiz(ErrorProvider, cboBizSource) Then
                gf_Validate = False
                Exit Function
            End If

            ' Looks for any record with the same company, year, period and business source; any
            ' row found is a duplicate.
            sSQL = "SELECT * FROM Trx_AR_UtilisationCA WITH (NOLOCK) " & _
                   "WHERE CompanyID = @CompanyID " & _
                   "AND FiscalYear = @FiscalYear " & _
                   "AND       FiscalMonth = @FiscalMonth " & _
                   "AND       Fin_AR_BizSource_Code = @BizSourceCode"
            lstParams.Add(gf_CreateTextParameter("@CompanyID", gCompanyID))
            lstParams.Add(gf_CreateTextParameter("@FiscalYear", gCurrentYear))
            lstParams.Add(gf_CreateTextParameter("@FiscalMonth", cboPeriod.Text("FiscalMonth")))
            lstParams.Add(gf_CreateTextParameter("@BizSourceCode", cboBizSource.Text("Fin_AR_BizSource_Code")))

            ' When editing, the record's own code is excluded, or an edit would always find
            ' itself. For example, while editing code 15 for period 3 and source 7, row 15 is
            ' skipped and only a different row for period 3 and source 7 fails the check.
            If sFinCode <> "" Then
                sSQL = sSQL & " AND Fin_AR_UtilisationCA_Code <> @FinCode"
                lstParams.Add(gf_CreateTextParameter("@FinCode", sFinCode))
            End If

            dsData = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, sSQL, lstParams.ToArray())
            With dsData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' The period is marked only when periods are in use, matching the
                            ' earlier period check; the business source is always marked.
                            If gTransactionYearType <> "YEAR" Then
                                ErrorProvider.SetError(cboPeriod, resourcesError.GetString("InvalidDuplicateRecords"))
                            End If
                            ErrorProvider.SetError(cboBizSource, resourcesError.GetString("InvalidDuplicateRecords"))
                            gf_Validate = False
                            Exit Function
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            ' Any exception counts as a failed validation, so the caller does not save.
            gclsError.gf_ErrorHandler(ex, False)
            gf_Validate = False
        End Try
    End Function

    ''' <summary>
    ''' Writes the audit entry, then deletes the record by its code. An empty code exits at once and
    ''' returns the default False without deleting anything.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef sFinCode As String, ByRef sFormName As String) As Boolean
        '-------------------------------------------------------------------------------
        'Returns    : True or False
        'Date       : 13/04/2011
        '-------------------------------------------------------------------------------
        Dim sSPName As String
        Dim sParam1 As SqlParameter
        Dim sOldUpdateUser, sOldUpdateDate, sOldFiscalYear, sOldFiscalMonth As String

        Try
            sOldFiscalYear = ""
            sOldFiscalMonth = ""
            sOldUpdateUser = ""
            sOldUpdateDate = ""

            If sFinCode = "" Then
                Exit Function
            End If

            sSPName = "Finproc_Trx_AR_UtilisationCADelete"
            sParam1 = New SqlParameter("@Fin_AR_UtilisationCA_Code", SqlDbType.Int)

            ' The string code goes into an Int parameter and is converted when the procedure runs.
            sParam1.Value = sFinCode

            ' The record's details must be read before the delete, because afterwards the row is
            ' gone. The last two outputs receive the business source code and description, which
            ' fill the same audit slots that gf_SaveRecord uses for them.
            Call gf_RetrieveExistingCode(sFinCode, sOldFiscalYear, sOldFiscalMonth, sOldUpdateUser, sOldUpdateDate)

            ' The audit entry comes first: if it fails, nothing is deleted. If the delete itself
            ' then throws, the audit entry has already been written.
            If Not gf_AuditTrialInsert(sFormName, "", "", "", "", "", sOldUpdateUser, sOldUpdateDate, "", "", sOldFiscalYear, sOldFiscalMonth, "", "Delete", False) Then
                gf_DeleteRecord = False
                Exit Function
            End If

            ' Success is set only after the procedure returns; any exception goes to the Catch,
            ' which returns False.
            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSPName, sParam1)
            gf_DeleteRecord = True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
            gf_DeleteRecord = False
        End Try

    End Function

    ''' <summary>
    ''' Chooses insert or update from sFinCode, builds the parameters from the period, business
    ''' source and current-period boxes, writes the audit entry, then runs the procedure. The
    ''' brought-forward and transfer boxes are not sent.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef sFinCode As String, _
                                  ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                  ByRef cboBizSource As DrateTix.FMerge_LookUp, _
                                  ByRef txtHistBalanceBFAdj As DrateTix.FMerge_NumberBox, _
                                  ByRef txtNetBalancing As DrateTix.FMerge_NumberBox, _
                                  ByRef txtIA As DrateTix.FMerge_NumberBox, _
                                  ByRef txtAA As DrateTix.FMerge_NumberBox, _
                                  ByRef txtCurrentCAForfeited As DrateTix.FMerge_NumberBox, _
                                  ByRef txtCurrentCAUtilised As DrateTix.FMerge_NumberBox, _
                                  ByRef txtCurrentIBA As DrateTix.FMerge_NumberBox, _
                                  ByRef sFormName As String) As Boolean
        '-------------------------------------------------------------------------------
        'Returns    : True or False
        'Date       : 11/04/2011
        '-------------------------------------------------------------------------------
        Dim sSPName As String
        Dim sAction As String = ""
        Dim sParam1, sParam2, sParam3, sParam4, sParam5, sParam6, sParam7, sParam8, sParam9, sParam10, sParam11, sParam12 As SqlParameter

        Try

            ' Company ID is typed Int here but sent as NVarChar elsewhere; the value is converted
            ' when the command executes.
            sParam1 = New SqlParameter("@CompanyID", SqlDbType.Int)
            sParam2 = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            sParam3 = New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            sParam4 = New SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.Int)
            sParam5 = New SqlParameter("@HistoricalAdjustment", SqlDbType.Decimal) With {.Precision = 22, .Scale = 7}
            sParam6 = New SqlParameter("@NetBalancingAllowance", SqlDbType.Decimal)
            sParam7 = New SqlParameter("@InitialAllowance", SqlDbType.Decimal)
            sParam8 = New SqlParameter("@AnnualAllowance", SqlDbType.Decimal)
            sParam9 = New SqlParameter("@CapitalAllowanceForfeithed", SqlDbType.Decimal)
            sParam10 = New SqlParameter("@CapitalAllowanceUtilised", SqlDbType.Decimal)
            sParam11 = New SqlParameter("@IBAUtilised", SqlDbType.Decimal)
            sParam12 = New SqlParameter("@Fin_AR_Trx_ReturnCode", SqlDbType.Int)

            ' An empty code means no record exists for this key, as set by the period-and-source
            ' gf_RetrieveRecord, so an insert is done.
            If sFinCode = "" Then
                sSPName = "Finproc_Trx_AR_UtilisationCAInsert"
                sParam12.Direction = ParameterDirection.Output
                sParam12.Value = ""
                sParam12.Value = 0
                sAction = "Insert"
            Else
                sSPName = "Finproc_Trx_AR_UtilisationCAUpdate"
                ' For an update, the twelfth parameter is replaced by the record key, so the
                ' procedure gets @Fin_AR_UtilisationCA_Code in place of the return code; binding
                ' is by name.
                sParam12 = New SqlParameter("@Fin_AR_UtilisationCA_Code", SqlDbType.Int)
                sParam12.Value = sFinCode
                sAction = "Update"
            End If

            sParam1.Value = gCompanyID
            sParam2.Value = gCurrentYear
            ' The period value is reused from sParam3 in the audit call, so the audit entry and
            ' the saved row carry the same period.
            sParam3.Value = cboPeriod.Text("FiscalMonth")
            sParam4.Value = cboBizSource.Text("Fin_AR_BizSource_Code")
            ' Amounts are parsed from the box text, which gs_RetrieveRecordIncludeBalBF filled
            ' with zero decimal places.
            sParam5.Value = IsDBNumberNull(txtHistBalanceBFAdj.Text)
            sParam6.Value = IsDBNumberNull(txtNetBalancing.Text)
            sParam7.Value = IsDBNumberNull(txtIA.Text)
            sParam8.Value = IsDBNumberNull(txtAA.Text)
            sParam9.Value = IsDBNumberNull(txtCurrentCAForfeited.Text)
            sParam10.Value = IsDBNumberNull(txtCurrentCAUtilised.Text)
            sParam11.Value = IsDBNumberNull(txtCurrentIBA.Text)

            ' The audit entry gets the business source code and lookup text, year, period and
            ' action. If it fails, the save stops before any data is written.
            If gf_AuditTrialInsert(sFormName, "", "", "", "", "", cboBizSource.Text("Code"), cboBizSource.Text, "", "", gCurrentYear, sParam3.Value, "", sAction, False) = False Then
                gf_SaveRecord = False
                Exit Function
            End If

            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSPName, _
                                                    sParam1, _
                                                    sParam2, _
                                                    sParam3, _
                                                    sParam4, _
                                                    sParam5, _
                                                    sParam6, _
                                                    sParam7, _
                                                    sParam8, _
                                                    sParam9, _
                                                    sParam10, _
                                                    sParam11, _
                                                    sParam12)

            gf_SaveRecord = True

        Catch ex As Exception
            gf_SaveRecord = False
            gclsError.gf_ErrorHandler(ex)
            gf_SaveRecord = False
        End Try

    End Function

    ''' <summary>
    ''' Looks up the year, period and business source of a record for the audit trail. Errors go up to
    ''' the caller. If no row is found, the ByRef outputs keep their values, which the callers set to
    ''' empty.
    ''' </summary>
    Private Function gf_RetrieveExistingCode(ByRef sFinCode As String, ByRef sFiscalYear As String, _
                                             ByRef sFiscalMonth As String, ByRef sCode As String, _
                                             ByRef sDescription As String) As Boolean
        Dim dsData As New DataSet
        Dim sSQL As String

        Try

            ' Filtering on company means a code belonging to another company returns no row, which
            ' leaves the outputs unchanged.
            sSQL = "SELECT FiscalYear, FiscalMonth, Code, Description " & _
                   "FROM Trx_AR_UtilisationCA A WITH (NOLOCK) INNER JOIN M_AR_BizSource B WITH (NOLOCK) ON " & _
                   "     A.Fin_AR_BizSource_Code = B.Fin_AR_BizSource_Code " & _
                   "WHERE A.CompanyID = @CompanyID " & _
                   "AND Fin_AR_UtilisationCA_Code = @FinCode"
            dsData = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, sSQL, _
                                                                    gf_CreateTextParameter("@CompanyID", gCompanyID), _
                                                                    gf_CreateTextParameter("@FinCode", sFinCode))
            With dsData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' Assigning a column value to a String throws if the value is DBNull;
                            ' the exception goes up to the caller.
                            sFiscalYear = .Rows(0)("FiscalYear")
                            sFiscalMonth = .Rows(0)("FiscalMonth")
                            sCode = .Rows(0)("Code")
                            sDescription = .Rows(0)("Description")
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            ' Rethrows with the stack intact, so gf_DeleteRecord's Catch reports it and returns
            ' False before any audit or delete.
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Moves the period and business source lookups to the values stored for a record code. No
    ''' amounts are loaded here, and the query filters only on the code.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                      ByRef cboBizSource As DrateTix.FMerge_LookUp) As Boolean
        'Parameters : cboPeriod - Period selected by the user on the UI
        '           : cboBizSource - BizSource selected by the user on the UI
        'Returns    : True or False - return True if success, otherwise return False
        'Date       : 09 Apr 2011
        Dim dsData As DataSet
        Dim sSQL As String

        Try
            dsData = New DataSet
            sSQL = "SELECT FiscalMonth, Fin_AR_BizSource_Code " & _
                   "FROM Trx_AR_UtilisationCA WITH (NOLOCK) " & _
                   "WHERE Fin_AR_UtilisationCA_Code = @FinCode"

            dsData = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, sSQL, _
                                                                    gf_CreateTextParameter("@FinCode", sFinCode))
            With dsData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' Each lookup's ReturnID receives the stored value and the name of the
                            ' column to match it on.
                            cboPeriod.ReturnID(IsDBStrNull(.Rows(0)("FiscalMonth")), "FiscalMonth")
                            cboBizSource.ReturnID(IsDBStrNull(.Rows(0)("Fin_AR_BizSource_Code")), "Fin_AR_BizSource_Code")
                        End If
                    End With
                End If
            End With

            ' Returns True even when no row matched; the lookups then keep their current
            ' selection.
            Return True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Finds the record code for the current company, year, chosen period and business source, and
    ''' returns it through sFinCode.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, ByRef sFiscalMonth As String, ByRef cboBizSource As DrateTix.FMerge_LookUp) As Boolean
        '-------------------------------------------------------------------------------
        'Purpose    : This function retrieve the Fin_AR_UtilisationCA to set the sFinCode
        'Returns    : True or false
        '-------------------------------------------------------------------------------
        Dim dsData As DataSet
        Dim sSQL As String

        Try
            ' Only an exception makes this False; when no record is found, the method still
            ' returns True with an empty code.
            gf_RetrieveRecord = True
            dsData = New DataSet
            ' Cleared first, so a key with no record yields "", which makes gf_SaveRecord insert
            ' and gf_DeleteRecord do nothing.
            sFinCode = ""

            sSQL = "SELECT Fin_AR_UtilisationCA_Code FROM Trx_AR_UtilisationCA WITH (NOLOCK) " & _
                   "WHERE CompanyID = @CompanyID " & _
                   "AND FiscalYear = @FiscalYear " & _
                   "AND       FiscalMonth = @FiscalMonth " & _
                   "AND Fin_AR_BizSource_Code = @BizSourceCode"

            dsData = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, sSQL, _
                                                                    gf_CreateTextParameter("@CompanyID", gCompanyID), _
                                                                    gf_CreateTextParameter("@FiscalYear", gCurrentYear), _
                                                                    gf_CreateTextParameter("@FiscalMonth", sFiscalMonth), _
                                                                    gf_CreateTextParameter("@BizSourceCode", cboBizSource.Text("Fin_AR_BizSource_Code")))
            With dsData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' If several rows match, the first is taken; gf_Validate's duplicate
                            ' check prevents a second row with the same key from being added by
                            ' gf_SaveRecord.
                            sFinCode = .Rows(0)("Fin_AR_UtilisationCA_Code")
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
            gf_RetrieveRecord = False
        End Try

    End Function

    ''' <summary>
    ''' blnIsSave picks the check: save permission when True, delete permission otherwise, both for
    ''' the "MultiUtiliseCA" form and the user's group. Any exception denies access by returning
    ''' False.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean
        Try
            gf_ValidateUserSecurities = True

            If blnIsSave = True Then
                gf_ValidateUserSecurities = gf_ValidateAllowSaveForm("MultiUtiliseCA", UserGroupId)
            Else
                gf_ValidateUserSecurities = gf_ValidateAllowDeleteForm("MultiUtiliseCA", UserGroupId)
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False
        End Try
    End Function

#End Region

End Class
