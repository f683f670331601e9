' Keeps records of deferred tax assets not recognised, one per company, fiscal year, period and
' business source, and moves their values between the database and the form's controls. Every
' query is scoped by the shared gCompanyID and gCurrentYear values. Form setup binds a summary
' grid and prepares the period and business source lookups. Picking a period and source finds any
' existing record key and asks a stored procedure for the balance figures. An empty key means a
' new record throughout: save inserts it and delete does nothing, and both write an audit trail
' entry before the stored procedure runs.
Option Explicit On
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports DrateTix
''' <summary>
''' The overrides required by clsData are placeholders; the real work is done by overloads that take
''' form controls by reference and fill or read them directly.
''' </summary>
Public Class clsTrxARDefferedTaxAssetsNotRecog
    Inherits clsData

#Region "Base Members"

    ''' <summary>
    ''' These parameterless overrides have empty bodies, so by the language's defaults they return
    ''' False, or Nothing for gf_RetrieveRecord.
    ''' </summary>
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

#End Region

#Region "Initialize Form"

    ''' <summary>
    ''' Binds the summary grid for the current company and year, then prepares the detail controls;
    ''' an exception is reported through gclsError and is not rethrown.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef dgvSummary As DrateTix.FMerge_DataGridView_Ext, _
                                     ByRef txtYear As DrateTix.FMerge_TextBox, _
                                     ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                     ByRef lblPeriod As Label, ByRef cboBizSource As DrateTix.FMerge_LookUp) As Boolean
        'Purpose   :   Intialize the UserControl and populate the values
        Dim sSql As String
        Dim dsTo As DataSet

        Try
            'Summary
            sSql = "SELECT Fin_AR_DeferTax_AssetNotRecog_Code, B.Code, B.Description, " & _
                   "FiscalMonth FROM Trx_AR_DefferedTaxAssetsNotRecog A WITH (NOLOCK) " & _
                   "INNER JOIN M_AR_BizSource B WITH (NOLOCK) ON " & _
                   "     A.Fin_AR_BizSource_Code = B.Fin_AR_BizSource_Code " & _
                   "WHERE A.CompanyID = '" & Replace(gCompanyID, "'", "''") & "' AND CAST(FiscalMonth as int)<> '99' AND " & _
                   "      FiscalYear = '" & Replace(gCurrentYear, "'", "''") & "' " & _
                   "ORDER BY CAST(A.FiscalMonth as int)"

            ' Only rows for gCompanyID and gCurrentYear are listed, and rows with FiscalMonth 99
            ' are left out; sorting on the integer cast puts period 2 before period 10, where text
            ' order would put "10" first.
            dsTo = clsConnection.gf_ExecuteDataset(sSql)

            'Set the data_source of the Datagridview object
            With dgvSummary.dgvData
                .DataSource = dsTo.Tables(0)
                .Refresh()

                ' The record key stays in the bound table but is hidden; the other columns get
                ' readable headers and fixed widths.
                .Columns("Fin_AR_DeferTax_AssetNotRecog_Code").Visible = False
                .Columns("Code").HeaderText = "Business Source Code"
                .Columns("Code").Width = 120
                .Columns("Description").HeaderText = "Business Source Description"
                .Columns("Description").Width = 220
                .Columns("FiscalMonth").HeaderText = "Period"
                .Columns("FiscalMonth").Width = 85
            End With

            'Detail
            clsARExtended.gs_ARTranxInitializePeriod(txtYear, cboPeriod, lblPeriod)
            ' The detail controls are prepared by clsARExtended helpers only after the summary
            ' grid has been bound.
            clsARExtended.gs_ARTranxInitializeBiz(cboBizSource, True, False)

        Catch ex As Exception
            'error
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Calls the computation stored procedure for one period and business source of the current
    ''' company and year, and writes its four output figures, formatted, into the four number boxes;
    ''' the period comes from sFiscalMonth rather than from a lookup.
    ''' </summary>
    Public Sub gs_RetrieveRecordIncludeBalBF(ByRef cboBizSource As DrateTix.FMerge_LookUp, _
                                             ByRef sFiscalMonth As String, _
                                             ByRef txtHistoricalAdjustment As DrateTix.FMerge_NumberBox, _
                                             ByRef txtBalanceBF As DrateTix.FMerge_NumberBox, _
                                             ByRef txtBFCurrent As DrateTix.FMerge_NumberBox, _
                                             ByRef txtCurrent As DrateTix.FMerge_NumberBox)

        Dim sSql As String
        Dim oParamCompanyID, oParamBfCurrentAmount, oParamBalanceBF As SqlParameter
        Dim oParamYear, oParamPeriod, oParamCurrent, oParamHistoricalAdjustment As SqlParameter
        Dim oParamBizSourceCode As SqlParameter

        Try
            sSql = "Finproc_Trx_AR_DefferedTaxAssetsNotRecog_Computation"

            ' Company, year and period are sent as text of up to 20 characters and the business
            ' source key as an integer; the four Float parameters are output only and are read
            ' after the call returns.
            oParamCompanyID = New SqlParameter("@sCompanyID", SqlDbType.NVarChar, 20)
            oParamYear = New SqlParameter("@sYear", SqlDbType.NVarChar, 20)
            oParamPeriod = New SqlParameter("@sPeriod", SqlDbType.NVarChar, 20)
            oParamBizSourceCode = New SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.Int)
            oParamHistoricalAdjustment = New SqlParameter("@HistoricalAdjustment", SqlDbType.Float)
            oParamCurrent = New SqlParameter("@CurrentAmount", SqlDbType.Float)
            oParamBfCurrentAmount = New SqlParameter("@BfCurrentAmount", SqlDbType.Float)
            oParamBalanceBF = New SqlParameter("@BalanceBf", SqlDbType.Float)

            oParamCompanyID.Value = gCompanyID
            oParamYear.Value = gCurrentYear
            oParamPeriod.Value = sFiscalMonth
            ' The integer key is taken from the lookup's Fin_AR_BizSource_Code column, not from
            ' its displayed text.
            oParamBizSourceCode.Value = cboBizSource.Text("Fin_AR_BizSource_Code")

            oParamHistoricalAdjustment.Direction = ParameterDirection.Output
            oParamCurrent.Direction = ParameterDirection.Output
            oParamBfCurrentAmount.Direction = ParameterDirection.Output
            oParamBalanceBF.Direction = ParameterDirection.Output

            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSql, oParamCompanyID, _
                                          oParamYear, oParamPeriod, oParamBizSourceCode, oParamHistoricalAdjustment, _
                                          oParamCurrent, oParamBfCurrentAmount, oParamBalanceBF)

            ' Each output passes through clsExtended.IsDBNumberNull before
            ' clsExtended.FormatNumber, so a null output from the procedure is handled by that
            ' helper rather than by formatting.
            txtHistoricalAdjustment.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(oParamHistoricalAdjustment.Value), False)
            txtBalanceBF.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(oParamBalanceBF.Value), False)
            txtBFCurrent.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(oParamBfCurrentAmount.Value), False)
            txtCurrent.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(oParamCurrent.Value), False)

        Catch ex As Exception
            'error
            txtHistoricalAdjustment.Text = ""
            txtBalanceBF.Text = ""
            txtBFCurrent.Text = ""
            txtCurrent.Text = ""
            ' All four boxes are emptied before the error is reported, so figures from an earlier
            ' period or source do not stay on screen.
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

#End Region

#Region "Validation"

    ''' <summary>
    ''' Runs its checks in order: an AR profile exists, a period is chosen unless
    ''' gTransactionYearType is YEAR, the business source passes clsARExtended's check, and no other
    ''' record has the same company, year, period and source. The first failing check marks its
    ''' control on ErrorProvider, or shows a message for the profile, and returns False; True
    ''' survives only when every check passes.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef ErrorProvider As ErrorProvider, _
                                ByRef sFinCode As String, _
                                ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                ByRef cboBizSource As DrateTix.FMerge_LookUp) As Boolean
        'Purpose   :   Validate the input
        'Parameters:   ErrorProvider of the current form
        Dim sSql As String
        Dim dsTo As DataSet
        Try
            gf_Validate = True
            ' Marks left from an earlier attempt are cleared first, so only the current failures
            ' are shown.
            ErrorProvider.Clear() 'Clear all previous errors

            dsTo = New DataSet

            If Not clsExtended.gf_DetermineIsARProfileExists() Then
                gclsError.gf_ErrorHandler("NoARProfile", MessageBoxButtons.OK, MessageBoxIcon.Error, True)
                Return False
            End If

            'Skip validating Period for Year
            If gTransactionYearType <> "YEAR" Then
                ' With a YEAR transaction type the period box is not required, so an empty period
                ' is accepted.
                If cboPeriod.Text.Trim = "" Then
                    ErrorProvider.SetError(cboPeriod, clsError.resourcesError.GetString("InvARPeriod"))
                    Return False
                End If
            End If

            If Not clsARExtended.gf_ARTranxValidatedBiz(ErrorProvider, cboBizSource) Then
                Return False
            End If

            'Check whether already have a code
            sSql = "SELECT * FROM Trx_AR_DefferedTaxAssetsNotRecog WITH (NOLOCK) " & _
                   "WHERE CompanyID = '" & Replace(gCompanyID, "'", "''") & "' AND FiscalYear = '" & Replace(gCurrentYear, "'", "''") & "' AND " & _
                   "      FiscalMonth = '" & Replace(cboPeriod.Text("FiscalMonth"), "'", "''") & "' AND " & _
                   "      Fin_AR_BizSource_Code = '" & Replace(cboBizSource.Text("Fin_AR_BizSource_Code"), "'", "''") & "'"

            ' When editing, sFinCode holds the record's own key and is excluded, so re-saving a
            ' record does not count as a duplicate of itself. For example, editing key 15 at
            ' period 3 finds only row 15, which this clause removes, leaving zero rows.
            If sFinCode <> "" Then
                sSql += " AND Fin_AR_DeferTax_AssetNotRecog_Code <> '" & Replace(sFinCode, "'", "''") & "'"
            End If

            ' Any row returned means another record already exists for this company, year, period
            ' and source.
            dsTo = clsConnection.gf_ExecuteDataset(sSql)

            'Validate whther duplicate
            With dsTo
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            'Duplicate Code
                            'Skip validating Period for Year
                            If gTransactionYearType <> "YEAR" Then
                                ' The period control is marked only when periods are in use,
                                ' matching the earlier skip; the business source is always marked.
                                ErrorProvider.SetError(cboPeriod, clsError.resourcesError.GetString("InvalidDuplicateRecords"))
                            End If
                            ErrorProvider.SetError(cboBizSource, clsError.resourcesError.GetString("InvalidDuplicateRecords"))
                            Return False
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            'error
            gclsError.gf_ErrorHandler(ex, False)
            ' Any exception is reported and counted as a failed validation, so the method never
            ' returns True after an error.
            Return False
        End Try
    End Function

#End Region

#Region "Manipulate Dataset"

    ''' <summary>
    ''' Deletes one record by key after writing a "Delete" audit entry. An empty key returns False
    ''' at once without touching the database. Any error, including one raised by the audit lookup,
    ''' is reported and returns False.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef sFinCode As String, ByRef sFormName As String) As Boolean
        'Purpose       :    This function will remove the record completely
        'Inputs        :    ByRef sFinCode As String
        'Return        :    Return true if the record is successfully deleted

        Dim sSPName As String
        Dim oParamFinCode As SqlParameter
        Dim sFiscalYear As String = ""
        Dim sFiscalMonth As String = ""
        Dim sCode As String = ""
        Dim sDescription As String = ""

        Try

            If sFinCode = "" Then
                ' Exit Function leaves the return value at its default of False.
                Exit Function
            End If

            sSPName = "Finproc_Trx_AR_DefferedTaxAssetsNotRecogDelete"
            oParamFinCode = New SqlParameter("@Fin_AR_DeferTax_AssetNotRecog_Code", SqlDbType.Int)
            ' The string key goes into the integer parameter. The year, period, code and
            ' description for the audit entry are read next, while the row still exists.
            oParamFinCode.Value = sFinCode

            'get the existing code for audit trial 
            gf_RetrieveExistingCode(sFinCode, sFiscalYear, sFiscalMonth, sCode, sDescription)

            'Audit trail
            If Not clsExtended.gf_AuditTrialInsert(sFormName, "", "", "", "", "", sCode, _
                                            sDescription, "", "", sFiscalYear, sFiscalMonth, "", _
                                            "Delete", False) Then
                ' If the audit insert fails, the delete procedure is never called and the record
                ' remains. If no row was found, the audit entry gets the empty strings set above.
                Return False
            End If
            'End Insert Audit Trail

            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSPName, oParamFinCode)

            ' True is set only once the procedure call returns without raising an exception.
            gf_DeleteRecord = True
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_DeleteRecord = False
        End Try
    End Function

    ''' <summary>
    ''' Inserts when sFinCode is empty and updates the keyed record otherwise, sending company,
    ''' year, period, business source and the two amounts to the matching stored procedure. An audit
    ''' entry labelled Insert or Update is written first, and a False from it ends the save before
    ''' the database write.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef sFinCode As String, ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                  ByRef cboBizSource As DrateTix.FMerge_LookUp, _
                                  ByRef txtHistoricalAdjustment As DrateTix.FMerge_NumberBox, _
                                  ByRef txtCurrent As DrateTix.FMerge_NumberBox, _
                                  ByRef sFormName As String) As Boolean
        'Purpose       :    This function will save the record
        'Inputs        :    ByRef sFinCode As String
        'Return        :    Return true if the record is successfully saved
        Dim sSPName As String
        Dim oParamCoyID, oParamYear, oParamPeriod, oParamBizSourceCode As SqlParameter
        Dim oParamHistoricalAdjustment, oParamCurrentAmount, oParamFinCode As SqlParameter

        Try
            'to save AutoNumber
            Dim sRunNo As String = ""

            oParamCoyID = New SqlParameter("@CompanyID", SqlDbType.Int)
            oParamYear = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            oParamPeriod = New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            oParamBizSourceCode = New SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.Int)
            ' The historical adjustment is sent as a decimal with precision 22 and scale 7.
            oParamHistoricalAdjustment = New SqlParameter("@HistoricalAdjustment", SqlDbType.Decimal) With {.Precision = 22, .Scale = 7}
            oParamCurrentAmount = New SqlParameter("@CurrentAmount", SqlDbType.Decimal)
            oParamFinCode = New SqlParameter("@Fin_AR_Trx_ReturnCode", SqlDbType.Int)

            'check for insert or update
            If sFinCode = "" Then
                sSPName = "Finproc_Trx_AR_DefferedTaxAssetsNotRecogInsert"
                ' For an insert, the key parameter is an output named @Fin_AR_Trx_ReturnCode,
                ' starting at 0, for the procedure to fill.
                oParamFinCode.Direction = ParameterDirection.Output
                oParamFinCode.Value = ""
                oParamFinCode.Value = 0

                ' sRunNo carries the action word passed to the audit trail, not a number.
                sRunNo = "Insert"
            Else
                sSPName = "Finproc_Trx_AR_DefferedTaxAssetsNotRecogUpdate"
                ' For an update, a new input parameter replaces the output one and carries the
                ' existing key. Because it sits in the same argument position, the same call below
                ' serves either procedure.
                oParamFinCode = New SqlParameter("@Fin_AR_DeferTax_AssetNotRecog_Code", SqlDbType.Int)
                oParamFinCode.Value = sFinCode

                sRunNo = "Update"
            End If

            'Store the values
            oParamCoyID.Value = gCompanyID
            oParamYear.Value = gCurrentYear
            oParamPeriod.Value = cboPeriod.Text("FiscalMonth")
            oParamBizSourceCode.Value = cboBizSource.Text("Fin_AR_BizSource_Code")
            ' Both amounts pass through clsExtended.IsDBNumberNull, so blank number boxes are
            ' handled by that helper before reaching the decimal parameters.
            oParamHistoricalAdjustment.Value = clsExtended.IsDBNumberNull(txtHistoricalAdjustment.Text)
            oParamCurrentAmount.Value = clsExtended.IsDBNumberNull(txtCurrent.Text)

            'Audit trail
            If Not clsExtended.gf_AuditTrialInsert(sFormName, "", "", "", "", "", cboBizSource.Text("Code"), _
                                            cboBizSource.Text, "", "", gCurrentYear, oParamPeriod.Value, "", _
                                            sRunNo, False) Then
                ' The audit entry uses the lookup's Code column and displayed text, plus the
                ' current year and the chosen period. A False here returns before the procedure is
                ' called.
                Return False
            End If
            'End Insert Audit Trail

            'To Sql Database
            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSPName, oParamCoyID, _
                                     oParamYear, oParamPeriod, oParamBizSourceCode, _
                                     oParamHistoricalAdjustment, oParamCurrentAmount, oParamFinCode)

            'Everything works fine
            gf_SaveRecord = True
        Catch ex As Exception
            gf_SaveRecord = False
            gclsError.gf_ErrorHandler(ex, True)
            gf_SaveRecord = False
        End Try
    End Function

    ''' <summary>
    ''' This fills the year, period, business source code and description for one record of the
    ''' current company. When no row is found, the outputs keep the values they had on entry; an
    ''' error is passed on to the caller.
    ''' </summary>
    Private Function gf_RetrieveExistingCode(ByRef sFinCode As String, _
                                    ByRef sFiscalYear As String, ByRef sFiscalMonth As String, _
                                    ByRef sCode As String, ByRef sDescription As String) As Boolean
        'Purpose       :    This function will retrieve a record by using a given primary key
        'Inputs        :    ByRef sFinCode As String

        Dim dsTo As DataSet
        Dim sSql As String

        Try

            dsTo = New DataSet

            sSql = "SELECT FiscalYear, FiscalMonth, Code, Description " & _
                   "FROM Trx_AR_DefferedTaxAssetsNotRecog A WITH (NOLOCK) " & _
                   "INNER JOIN M_AR_BizSource B WITH (NOLOCK) ON " & _
                   "     A.Fin_AR_BizSource_Code = B.Fin_AR_BizSource_Code " & _
                   "WHERE A.CompanyID = '" & Replace(gCompanyID, "'", "''") & "' AND " & _
                   "Fin_AR_DeferTax_AssetNotRecog_Code = '" & Replace(sFinCode, "'", "''") & "'"

            ' The query filters on gCompanyID as well as the key, so a key belonging to another
            ' company returns no row.
            dsTo = clsConnection.gf_ExecuteDataset(sSql)

            With dsTo
                If .Tables.Count > 0 Then
                    If .Tables(0).Rows.Count > 0 Then
                        ' Only the first row is read. CStr raises on a null column, and the Throw
                        ' below hands that error to gf_DeleteRecord, which reports it and returns
                        ' False.
                        sFiscalYear = CStr(.Tables(0).Rows(0).Item("FiscalYear"))
                        sFiscalMonth = CStr(.Tables(0).Rows(0).Item("FiscalMonth"))
                        sCode = CStr(.Tables(0).Rows(0).Item("Code"))
                        sDescription = CStr(.Tables(0).Rows(0).Item("Description"))
                    End If
                End If
            End With

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Sets the period and business source lookups from one record's key through each lookup's
    ''' ReturnID on the named column. A missing row leaves the lookups unchanged and still returns
    ''' True; only an exception returns False.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                      ByRef cboBizSource As DrateTix.FMerge_LookUp) As Boolean
        'Purpose   :  Retrieve the existing data from AR Deferred Tax from Asset not recognised
        'Parameters:  where clause sFinCode of the existing code
        Dim dsTo As DataSet
        Dim sSql As String

        Try
            dsTo = New DataSet

            'Detail: retrieve the existing code, combo box
            sSql = "SELECT FiscalMonth, Fin_AR_BizSource_Code FROM Trx_AR_DefferedTaxAssetsNotRecog WITH (NOLOCK) " & _
                   "WHERE Fin_AR_DeferTax_AssetNotRecog_Code = '" & Replace(sFinCode, "'", "''") & "'"

            dsTo = clsConnection.gf_ExecuteDataset(sSql)

            'Set the data_source of the Detail_Datagridview object
            With dsTo
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' Both columns pass through clsExtended.IsDBStrNull before being
                            ' handed to ReturnID.
                            cboPeriod.ReturnID(clsExtended.IsDBStrNull(.Rows(0).Item("FiscalMonth")), "FiscalMonth")
                            cboBizSource.ReturnID(clsExtended.IsDBStrNull(.Rows(0).Item("Fin_AR_BizSource_Code")), "Fin_AR_BizSource_Code")
                        End If

                    End With
                End If
            End With

            Return True

        Catch ex As Exception
            'error
            gclsError.gf_ErrorHandler(ex, True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Finds the key of the current company and year's record for the given period and business
    ''' source. sFinCode comes back empty when none exists, which gf_SaveRecord treats as a new
    ''' record to insert.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, ByRef sFiscalMonth As String, _
                                      ByRef cboBizSource As DrateTix.FMerge_LookUp) As Boolean
        'Purpose   :  To retrieve the existing code for the period and business source
        'Parameters:  sFinCode
        Dim dsTo As DataSet
        Dim sSql As String

        Try
            gf_RetrieveRecord = True
            dsTo = New DataSet
            ' Cleared before the query, so a key from a previously chosen period or source is not
            ' kept when nothing matches.
            sFinCode = ""
            'Detail: retrieve the existing code, combo box
            sSql = "SELECT Fin_AR_DeferTax_AssetNotRecog_Code FROM Trx_AR_DefferedTaxAssetsNotRecog WITH (NOLOCK) " & _
                "WHERE CompanyID = '" & Replace(gCompanyID, "'", "''") & "' AND FiscalYear = '" & Replace(gCurrentYear, "'", "''") & "' AND " & _
                "      FiscalMonth = '" & Replace(sFiscalMonth, "'", "''") & "' AND Fin_AR_BizSource_Code = '" & Replace(cboBizSource.Text("Fin_AR_BizSource_Code"), "'", "''") & "'"

            dsTo = clsConnection.gf_ExecuteDataset(sSql)

            'Set the data_source of the Detail_Datagridview object
            With dsTo
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' Only the first matching row's key is used.
                            sFinCode = CStr(.Rows(0).Item("Fin_AR_DeferTax_AssetNotRecog_Code"))
                        End If
                    End With
                End If
            End With
        Catch ex As Exception
            'error
            gclsError.gf_ErrorHandler(ex, True)
            ' After an error the message is shown and False is returned, with sFinCode left empty.
            gf_RetrieveRecord = False
        End Try
    End Function
#End Region

#Region "Validate User Securities"

    ''' <summary>
    ''' Checks the save right of the current UserGroupId when blnIsSave is True and its delete right
    ''' otherwise, both under the form key "MultiAssetEquity". A denied right or an exception
    ''' returns False.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean
        Try
            gf_ValidateUserSecurities = True

            'check whether allowed to save form
            If blnIsSave = True Then
                If gf_ValidateAllowSaveForm("MultiAssetEquity", UserGroupId) = False Then
                    Return False
                End If
            Else
                If gf_ValidateAllowDeleteForm("MultiAssetEquity", UserGroupId) = False Then
                    Return False
                End If
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False
        End Try
    End Function
#End Region
End Class
