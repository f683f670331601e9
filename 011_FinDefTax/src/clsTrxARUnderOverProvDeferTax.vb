' Keeps one deferred-tax under- or over-provision record per business source and fiscal period for
' the current company and fiscal year, and backs the form that edits these records. The form
' passes its controls in by reference. Initialisation fills the summary grid and the lookups,
' validation rejects a duplicate company/year/period/source key, and save and delete write an
' audit-trail entry before calling a stored procedure. Retrieval either fills the remarks and
' amount from a record code or finds the code for a period and business source. Every query reads
' the globals gCompanyID and gCurrentYear, and period rules depend on gTransactionYearType.
Option Strict Off
Option Explicit On

Imports DrateTix
Imports System.Text
Imports System.Data.SqlClient

Public Class clsTrxARUnderOverProvDeferTax
    Inherits clsData

    Public Overrides Function gf_DeleteRecord() As Boolean

    End Function

    Public Overrides Function gf_IntializeForm() As Boolean

    End Function

    Public Overrides Function gf_RetrieveRecord() As DataSet

    End Function

    Public Overrides Function gf_SaveRecord() As Boolean

    End Function

    Public Overrides Function gf_Validate() As Boolean

    End Function

    ''' <summary>
    ''' Binds the grid to every record of the current company and year except period 99, then
    ''' prepares the period and business-source lookups through clsARExtended.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef dgvSummary As FMerge_DataGridView_Ext, _
                                     ByRef txtYear As FMerge_TextBox, _
                                     ByRef cboPeriod As FMerge_LookUp, _
                                     ByRef lblPeriod As Label, _
                                     ByRef cboBizSource As FMerge_LookUp) As Boolean

        Dim dsData As DataSet
        Dim sSQL As String

        Try

            ' Single quotes in the globals are doubled so that each value stays inside its SQL
            ' string literal. FiscalMonth is cast to int for sorting, so period 10 comes after 9
            ' rather than after 1 as text order would put it.
            sSQL = "SELECT Fin_AR_UnderOverProvDeferTax_Code, B.Code, B.Description, FiscalMonth " & _
                   "FROM Trx_AR_UnderOverProvDeferTax A WITH (NOLOCK) INNER JOIN M_AR_BizSource B WITH (NOLOCK) ON " & _
                   "     A.Fin_AR_BizSource_Code = B.Fin_AR_BizSource_Code " & _
                   "WHERE A.CompanyID = '" & Replace(gCompanyID, "'", "''") & "' AND CAST(FiscalMonth as int)<> '99' AND " & _
                   "       FiscalYear = '" & Replace(gCurrentYear, "'", "''") & "' " & _
                   "ORDER BY CAST(A.FiscalMonth as int)"
            dsData = clsConnection.gf_ExecuteDataset(sSQL)

            ' The column names used below must match the SELECT list, because Columns("...")
            ' cannot find a renamed column and the error goes to the handler.
            With dgvSummary.dgvData
                .DataSource = dsData.Tables(0)
                .Refresh()
                ' The record code stays in the grid's data while hidden, so the form can still
                ' read it from the selected row.
                .Columns("Fin_AR_UnderOverProvDeferTax_Code").Visible = False

                .Columns("Code").HeaderText = "Business Source Code"
                .Columns("Code").Width = 120

                .Columns("Description").HeaderText = "Business Source Description"
                .Columns("Description").Width = 220

                .Columns("FiscalMonth").HeaderText = "Period"
                .Columns("FiscalMonth").Width = 85
            End With

            clsARExtended.gs_ARTranxInitializePeriod(txtYear, cboPeriod, lblPeriod)
            clsARExtended.gs_ARTranxInitializeBiz(cboBizSource, True, False)

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Function


    ''' <summary>
    ''' Returns True only when the AR profile exists, a period is chosen where required, the
    ''' business source is valid and no other record has the same key. Each failure marks the
    ''' offending control on the ErrorProvider.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef ErrorProvider As ErrorProvider, _
                                ByRef sFinCode As String, _
                                ByRef cboPeriod As FMerge_LookUp, _
                                ByRef cboBizSource As FMerge_LookUp) As Boolean

        Dim dsData As New DataSet
        Dim sSQL As String
        Dim tblData As DataTable
        Dim dstData As DataSet

        Try
            ' Starting at True means that falling through every check returns True.
            gf_Validate = True
            ErrorProvider.Clear()

            ' The profile check comes first and reports through a message box, not the
            ' ErrorProvider.
            If clsExtended.gf_DetermineIsARProfileExists() = False Then
                gclsError.gf_ErrorHandler("NoARProfile", MessageBoxButtons.OK, MessageBoxIcon.Error, True)
                Return False
            End If

            ' A period is required only when the transaction year type is not "YEAR".
            If (gTransactionYearType <> "YEAR" AndAlso cboPeriod.Text.Trim = "") Then
                ErrorProvider.SetError(cboPeriod, clsError.resourcesError.GetString("InvARPeriod"))
                Return False
            End If

            If (clsARExtended.gf_ARTranxValidatedBiz(ErrorProvider, cboBizSource) = False) Then
                Return False
            End If

            ' Finds records with the same company, year, period and business source; any row
            ' returned means the key is already taken.
            sSQL = "SELECT * FROM Trx_AR_UnderOverProvDeferTax WITH (NOLOCK) " & _
                   "WHERE CompanyID = '" & Replace(gCompanyID, "'", "''") & "' AND " & _
                   "FiscalYear = '" & Replace(gCurrentYear, "'", "''") & "' AND " & _
                   "      FiscalMonth = '" & Replace(cboPeriod.Text("FiscalMonth"), "'", "''") & "' AND " & _
                   "      Fin_AR_BizSource_Code = '" & Replace(cboBizSource.Text("Fin_AR_BizSource_Code"), "'", "''") & "'"

            ' When an existing record is being edited, its own code is excluded, so saving it
            ' under its unchanged key is not counted as a duplicate. An empty code means a new
            ' record.
            If sFinCode <> "" Then
                sSQL = sSQL & " AND Fin_AR_UnderOverProvDeferTax_Code <> '" & Replace(sFinCode, "'", "''") & "'"
            End If

            dsData = clsConnection.gf_ExecuteDataset(sSQL)
            With dsData
                If .Tables.Count > 0 Then
                    Dim tblCount = .Tables(0)
                    If tblCount.Rows.Count > 0 Then
                        ' The period control is marked only when a period is in use; the business
                        ' source is always marked.
                        If gTransactionYearType <> "YEAR" Then
                            ErrorProvider.SetError(cboPeriod, clsError.resourcesError.GetString("InvalidDuplicateRecords"))
                        End If
                        ErrorProvider.SetError(cboBizSource, clsError.resourcesError.GetString("InvalidDuplicateRecords"))
                        Return False
                    End If
                End If
            End With

        Catch ex As Exception
            ' The False flag is passed to the handler, and the method returns False on any
            ' exception.
            gclsError.gf_ErrorHandler(ex, False)
            gf_Validate = False
        End Try

    End Function

    ''' <summary>
    ''' Deletes one record by code after recording it in the audit trail. With an empty code it
    ''' returns False without touching the database.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef sFinCode As String, _
                                    ByRef sFormName As String) As Boolean

        Dim sSQL As String
        Dim sValue As String
        Dim sDESCValue As String
        Dim sCodeValue As String
        Dim sDescCodeValue As String
        Dim spar_FinARNoteProfile As SqlParameter

        Try

            sValue = ""
            sDESCValue = ""
            sCodeValue = ""
            sDescCodeValue = ""

            If sFinCode = "" Then Exit Function

            sSQL = "Finproc_Trx_AR_UnderOverProvDeferTaxDelete"

            ' The code travels as an Int parameter, so the string is converted when the command
            ' runs.
            spar_FinARNoteProfile = New SqlParameter("@Fin_AR_UnderOverProvDeferTax_Code", SqlDbType.Int)
            spar_FinARNoteProfile.Value = sFinCode

            ' The row is read before the delete because its values are gone afterwards.
            ' FiscalYear, FiscalMonth, business-source Code and Description land in sValue,
            ' sDESCValue, sCodeValue and sDescCodeValue. If no row is found, they stay "".
            Call gf_RetrieveExistingCode(sFinCode, sValue, sDESCValue, sCodeValue, sDescCodeValue)

            ' The audit entry is written first. If it fails, the method returns False and the
            ' stored procedure is never called.
            If clsExtended.gf_AuditTrialInsert(sFormName, "", "", "", "", "", sCodeValue, sDescCodeValue, "", "", sValue, sDESCValue, "", "Delete", False) = False Then
                Return False
            End If

            Call clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, _
                                           sSQL, spar_FinARNoteProfile)

            ' True means only that no exception occurred; the procedure's result is not inspected.
            Return True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Inserts when sFinCode is empty and updates otherwise, sending the same six data parameters
    ''' plus one key parameter to the chosen stored procedure.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef sFinCode As String, _
                                  ByRef cboPeriod As FMerge_LookUp, _
                                  ByRef cboBizSource As FMerge_LookUp, _
                                  ByRef txtRemarks As FMerge_TextBox, _
                                  ByRef txtAmount As FMerge_NumberBox, _
                                  ByRef sFormName As String) As Boolean

        Dim spar_CompanyID, spar_FiscalYear, _
            spar_FiscalMonth, spar_BizCode, spar_Description, spar_Amount, _
            spar_FinARTrxReturnCode As SqlParameter

        Dim sCodeValue As String
        Dim sSQL As String

        Try

            sCodeValue = ""

            spar_CompanyID = New SqlParameter("@CompanyID", SqlDbType.Int)
            spar_FiscalYear = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            spar_FiscalMonth = New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            spar_BizCode = New SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.Int)
            spar_Description = New SqlParameter("@Description", SqlDbType.NVarChar, 500)
            spar_Amount = New SqlParameter("@Amount", SqlDbType.Decimal)
            spar_FinARTrxReturnCode = New SqlParameter("@Fin_AR_Trx_ReturnCode", SqlDbType.Int)

            ' For example, a code of "" picks the Insert procedure with an output parameter, while
            ' "42" picks Update and sends 42 as the record key.
            If sFinCode = "" Then
                'Insert
                sSQL = "Finproc_Trx_AR_UnderOverProvDeferTaxInsert"

                ' The output parameter receives the new code from the Insert procedure. This
                ' method does not copy it back into sFinCode.
                spar_FinARTrxReturnCode.Direction = ParameterDirection.Output
                spar_FinARTrxReturnCode.Value = ""
                spar_FinARTrxReturnCode.Value = 0
                ' sCodeValue carries the action name "Insert" or "Update" to the audit trail, not
                ' a record code.
                sCodeValue = "Insert"

            Else
                'Update
                sSQL = "Finproc_Trx_AR_UnderOverProvDeferTaxUpdate"
                ' On update the same variable is replaced by an input parameter holding the record
                ' key, so the seventh argument of the call below becomes the key.
                spar_FinARTrxReturnCode = New SqlParameter("@Fin_AR_UnderOverProvDeferTax_Code", SqlDbType.Int)
                spar_FinARTrxReturnCode.Value = sFinCode
                sCodeValue = "Update"
            End If

            spar_CompanyID.Value = gCompanyID
            spar_FiscalYear.Value = gCurrentYear
            ' The period and business-source values come from named columns of each lookup's
            ' current selection.
            spar_FiscalMonth.Value = cboPeriod.Text("FiscalMonth")
            spar_BizCode.Value = cboBizSource.Text("Fin_AR_BizSource_Code")
            spar_Description.Value = clsExtended.IsDBStrNull(txtRemarks.Text)
            spar_Amount.Value = clsExtended.IsDBNumberNull(txtAmount.Text)

            ' The audit entry records the source code and text, year and period. Its failure stops
            ' the save before the database is changed.
            If clsExtended.gf_AuditTrialInsert(sFormName, "", "", "", "", "", cboBizSource.Text("Code"), _
                                   cboBizSource.Text, "", "", gCurrentYear, _
                                   spar_FiscalMonth.Value, "", _
                                   sCodeValue, False) = False Then
                Return False
            End If

            ' The seven parameters are passed in a fixed order whichever procedure was chosen;
            ' only the seventh differs between insert and update.
            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, _
                                      sSQL, _
                                      spar_CompanyID, _
                                      spar_FiscalYear, _
                                      spar_FiscalMonth, _
                                      spar_BizCode, _
                                      spar_Description, _
                                      spar_Amount, _
                                      spar_FinARTrxReturnCode)

            Return True

        Catch ex As Exception
            gf_SaveRecord = False
            gclsError.gf_ErrorHandler(ex, True)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Fills the output arguments from the record with this code in the current company. If no row
    ''' is found, the arguments keep the values the caller passed in. Errors go up to the caller.
    ''' </summary>
    Private Function gf_RetrieveExistingCode(ByRef sFinCode As String, _
                                             ByRef sFiscalYear As String, _
                                             ByRef sFiscalMonth As String, _
                                             ByRef sCode As String, _
                                             ByRef sDescription As String) As Boolean

        Dim sSQL As String
        Dim dsTrx As DataSet
        Dim tblTrx As DataTable

        Try

            dsTrx = New DataSet

            ' The join supplies the business-source Code and Description that the audit trail
            ' records, not the numeric source key.
            sSQL = "SELECT FiscalYear, FiscalMonth, Code, B.Description " & _
                  "FROM Trx_AR_UnderOverProvDeferTax A WITH (NOLOCK) INNER JOIN M_AR_BizSource B WITH (NOLOCK) ON " & _
                  "     A.Fin_AR_BizSource_Code = B.Fin_AR_BizSource_Code " & _
                  "WHERE A.CompanyID = '" & Replace(gCompanyID, "'", "''") & "' AND Fin_AR_UnderOverProvDeferTax_Code = '" & Replace(sFinCode, "'", "''") & "'"

            dsTrx = clsConnection.gf_ExecuteDataset(sSQL)
            With dsTrx
                If .Tables.Count > 0 Then
                    tblTrx = .Tables(0)
                    If tblTrx.Rows.Count > 0 Then
                        sFiscalYear = tblTrx.Rows(0)("FiscalYear")
                        sFiscalMonth = tblTrx.Rows(0)("FiscalMonth")
                        sCode = tblTrx.Rows(0)("Code")
                        sDescription = tblTrx.Rows(0)("Description")
                    End If
                End If
            End With

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Loads the remarks and amount for a record code into the controls and returns True even when
    ''' no row matches, leaving the controls unchanged.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, _
                                      ByRef cboPeriod As FMerge_LookUp, _
                                      ByRef cboBizSource As FMerge_LookUp, _
                                      ByRef txtRemarks As FMerge_TextBox, _
                                      ByRef txtAmount As FMerge_NumberBox, _
                                      ByRef blnIsDoubleClick As Boolean) As Boolean

        Dim sSQL As String
        Dim dsTrx As DataSet
        Dim tblTrx As DataTable

        Try

            dsTrx = New DataSet

            ' The row is looked up by record code alone.
            sSQL = "SELECT FiscalMonth, Fin_AR_BizSource_Code, Description, Amount " & _
                   "FROM Trx_AR_UnderOverProvDeferTax WITH (NOLOCK) " & _
                   "WHERE Fin_AR_UnderOverProvDeferTax_Code = '" & Replace(sFinCode, "'", "''") & "'"

            dsTrx = clsConnection.gf_ExecuteDataset(sSQL)
            With dsTrx
                If .Tables.Count > 0 Then
                    tblTrx = .Tables(0)
                    If tblTrx.Rows.Count > 0 Then
                        ' Only when this flag is True are the period and business-source lookups
                        ' moved to the record's values. Otherwise the user's current selections
                        ' are kept, and only remarks and amount are refreshed.
                        If blnIsDoubleClick = True Then
                            cboPeriod.ReturnID(clsExtended.IsDBStrNull(tblTrx.Rows(0)("FiscalMonth")), _
                                               "FiscalMonth")
                            cboBizSource.ReturnID(clsExtended.IsDBStrNull(tblTrx.Rows(0)("Fin_AR_BizSource_Code")), _
                                                  "Fin_AR_BizSource_Code")
                        End If

                        txtRemarks.Text = clsExtended.IsDBStrNull(tblTrx.Rows(0)("Description"))
                        ' The amount goes through IsDBNumberNull before FormatNumber, so the text
                        ' box shows it formatted.
                        txtAmount.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(tblTrx.Rows(0)("Amount")), False)
                    End If
                End If
            End With
            Return True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Finds the code of the record for the current company and year with the given period and the
    ''' lookup's business source.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, _
                                      ByRef sFiscalMonth As String, _
                                      ByRef cboBizSource As FMerge_LookUp) As Boolean

        Dim sSQL As String
        Dim dsTrx As DataSet
        Dim tblTrx As DataTable

        Try
            gf_RetrieveRecord = True
            dsTrx = New DataSet

            ' Clearing the code first means an empty result tells the caller that no record exists
            ' for this key, which gf_SaveRecord then treats as an insert.
            sFinCode = ""

            sSQL = "SELECT Fin_AR_UnderOverProvDeferTax_Code FROM Trx_AR_UnderOverProvDeferTax WITH (NOLOCK) " & _
                   "WHERE CompanyID = '" & Replace(gCompanyID, "'", "''") & "' AND " & _
                   "FiscalYear = '" & Replace(gCurrentYear, "'", "''") & "' AND " & _
                   "      FiscalMonth = '" & Replace(sFiscalMonth, "'", "''") & "' AND " & _
                   "Fin_AR_BizSource_Code = '" & Replace(cboBizSource.Text("Fin_AR_BizSource_Code"), "'", "''") & "'"
            dsTrx = clsConnection.gf_ExecuteDataset(sSQL)
            With dsTrx
                If .Tables.Count > 0 Then
                    tblTrx = .Tables(0)
                    If tblTrx.Rows.Count > 0 Then
                        ' Only the first row is used; gf_Validate keeps this key unique for saved
                        ' records.
                        sFinCode = tblTrx.Rows(0)("Fin_AR_UnderOverProvDeferTax_Code")
                    End If
                End If
            End With

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Checks the save right when blnIsSave is True and the delete right otherwise, both under the
    ''' form key "MultiUnderOver" for the user's group.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean

        Try
            gf_ValidateUserSecurities = True
            If blnIsSave = True Then
                gf_ValidateUserSecurities = gf_ValidateAllowSaveForm("MultiUnderOver", UserGroupId)
            Else
                gf_ValidateUserSecurities = gf_ValidateAllowDeleteForm("MultiUnderOver", UserGroupId)
            End If
        Catch ex As Exception
            ' Any error is reported without the True flag, and permission is denied.
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False
        End Try

    End Function

End Class
