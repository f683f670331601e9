' Manages records in Trx_AR_TransferCA, each moving an amount from one AR business source to
' another for the current company, fiscal year and period. Form setup fills the summary grid and
' the period and source lookups. The lookups then find an existing record's code, amount and
' remarks, and validation checks the profile, period, sources and duplicates before a save. Save
' and delete both write an audit entry first and only then call their stored procedure. Every
' query is scoped by the shared globals gCompanyID and gCurrentYear, and validation and permission
' checks also read gTransactionYearType and UserGroupId.
Option Explicit On
Imports DrateTix
Imports System.Windows.Forms
Imports System.Data.SqlClient


Public Class clsTrxARTransferCA
    Inherits clsData

#Region "Declaration..."

#End Region

#Region "Function"


    ''' <summary>
    ''' The parameterless overrides hold no code, so each returns its type's default (False, or
    ''' Nothing for the DataSet one); the overloads further down carry the real work.
    ''' </summary>
    Public Overrides Function gf_DeleteRecord() As Boolean
        'Remark: Not use in this program

    End Function

    Public Overrides Function gf_IntializeForm() As Boolean
        'Remark: Not use in this program

    End Function

    Public Overrides Function gf_RetrieveRecord() As System.Data.DataSet
        'Remark: Not use in this program

    End Function

    Public Overrides Function gf_SaveRecord() As Boolean
        'Remark: Not use in this program

    End Function
    Public Overrides Function gf_Validate() As Boolean
        'Remark: Not use in this program

    End Function

    ''' <summary>
    ''' Loads every transfer for the company and year into the summary grid, then prepares the
    ''' period controls and both business-source lookups.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef dgvSummary As FMerge_DataGridView_Ext, ByRef txtYear As FMerge_TextBox, _
                                     ByRef cboPeriod As FMerge_LookUp, ByRef lblPeriod As Label, ByRef cboFromBizSource As FMerge_LookUp _
                                     , ByRef cboToBizSource As FMerge_LookUp) As Boolean
        'remark: Intialised the form design and dgv
        Dim dsTranx As DataSet
        Dim strQuery As String

        Try

            ' M_AR_BizSource is joined twice, as B for the source side and C for the target side,
            ' so each grid row shows both codes and descriptions. Casting FiscalMonth to INT makes
            ' the ordering numeric: '2' sorts before '10', where text order would put '10' first.
            ' Rows whose month casts to 99 are left out. Quotes in the globals are doubled so the
            ' values stay inside the SQL literals.
            strQuery = "SELECT Fin_AR_TransferCA_Code, B.Code AS FromBizSourceCode, B.Description AS FromBizSource, " & _
                       "C.Code AS ToBizSourceCode," & _
                      "        C.Description AS ToBizSource, FiscalMonth FROM Trx_AR_TransferCA A WITH (NOLOCK) INNER JOIN M_AR_BizSource B WITH (NOLOCK) ON " & _
                      "     A.Fin_AR_From_BizSource_Code = B.Fin_AR_BizSource_Code     " & _
                      " INNER JOIN M_AR_BizSource C WITH (NOLOCK) ON A.Fin_AR_To_BizSource_Code = C.Fin_AR_BizSource_Code WHERE A.CompanyID = '" & _
                      Replace(gCompanyID, "'", "''") & "' AND FiscalYear = '" & Replace(gCurrentYear, "'", "''") & "' AND       " & _
                      "CAST(FiscalMonth AS INT) <> '99' ORDER BY CAST(A.FiscalMonth AS INT), B.Code, C.Code"


            ' The grid binds to the first table of the returned set, so the query must yield at
            ' least one result table.
            dsTranx = clsConnection.gf_ExecuteDataset(strQuery)

            With dgvSummary.dgvData
                .DataSource = dsTranx.Tables(0)
                .Refresh()

                ' These column keys must match the query aliases exactly. A renamed alias makes
                ' Columns(...) return Nothing, and the exception ends setup in the shared handler
                ' before the lookups are initialised.
                .Columns("Fin_AR_TransferCA_Code").Visible = False

                .Columns("FromBizSourceCode").HeaderText = "From Business Source Code"
                .Columns("FromBizSourceCode").Width = 135

                .Columns("FromBizSource").HeaderText = "From Business Source Description"
                .Columns("FromBizSource").Width = 220

                .Columns("ToBizSourceCode").HeaderText = "To Business Source Code"
                .Columns("ToBizSourceCode").Width = 125

                .Columns("ToBizSource").HeaderText = "To Business Source Description"
                .Columns("ToBizSource").Width = 220

                .Columns("FiscalMonth").HeaderText = "Period"
                .Columns("FiscalMonth").Width = 60

            End With
            'initialized Period. 
            clsARExtended.gs_ARTranxInitializePeriod(txtYear, cboPeriod, lblPeriod)

            'initialised from business
            'Enabled Only Active and ARProfile association is  true
            clsARExtended.gs_ARTranxInitializeBiz(cboFromBizSource, True, True)

            'initialised To business
            'Enabled Only Active and ARProfile association is  true

            clsARExtended.gs_ARTranxInitializeBiz(cboToBizSource, True, True)

        Catch ex As Exception
            ' Any failure during setup, including a missing grid column, goes to the shared error
            ' handler with its flag set to True.
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Function

    ''' <summary>
    ''' Fills the amount and remarks boxes from the record that matches the chosen period and the
    ''' from/to source pair. If no row matches, both boxes keep whatever they already showed.
    ''' </summary>
    Public Sub gs_RetrieveRecordIncludeBalBF(ByRef cboFromBizSource As FMerge_LookUp, ByRef cboToBizSource As FMerge_LookUp, _
                                                    ByRef sFiscalMonth As String, ByRef txtAmount As FMerge_NumberBox, _
                                                    ByRef txtRemarks As FMerge_TextBox)
        'Remark         : Retrieve Record
        'Params         : cboFromBizSource - ComboBox
        '               : cboToBizSource   - ComboBox
        '              : sFiscalMonth    - String

        Dim dsTranx As DataSet
        Dim sFromBizSource, sToBizSource, strQuery As String

        Try
            dsTranx = New DataSet
            ' The lookup's indexed Text reads the value under the Fin_AR_BizSource_Code column.
            ' The query compares against this key, not against the displayed text.
            sFromBizSource = cboFromBizSource.Text("Fin_AR_BizSource_Code")
            sToBizSource = cboToBizSource.Text("Fin_AR_BizSource_Code")

            ' Both sides are compared as integers, so a stored month of '03' matches an
            ' sFiscalMonth of '3'.
            strQuery = "SELECT Amount, Remarks FROM Trx_AR_TransferCA WITH (NOLOCK) WHERE CompanyID = '" & Replace(gCompanyID, "'", "''") & "' AND FiscalYear = '" & Replace(gCurrentYear, "'", "''") & "' AND " & _
                      "      CAST(FiscalMonth AS INT) = '" & Replace(sFiscalMonth, "'", "''") & "' AND Fin_AR_From_BizSource_Code = '" & Replace(sFromBizSource, "'", "''") & "' AND       " & _
                      "Fin_AR_To_BizSource_Code = '" & Replace(sToBizSource, "'", "''") & "'"


            dsTranx = clsConnection.gf_ExecuteDataset(strQuery)

            With dsTranx
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' A null amount is passed through IsDBNumberNull before formatting,
                            ' and remarks through IsDBStrNull, so database nulls do not reach the
                            ' text boxes.
                            txtAmount.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(.Rows(0)("Amount")), False)
                            txtRemarks.Text = clsExtended.IsDBStrNull(.Rows(0)("Remarks"))
                        End If
                    End With
                End If
            End With
        Catch ex As Exception
            'error message is not required.
        End Try
    End Sub

    ''' <summary>
    ''' Runs the checks in a fixed order and stops at the first failure, so usually one control
    ''' carries an ErrorProvider message. Returns True only when every check passes, including the
    ''' duplicate lookup.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef ErrorProvider As ErrorProvider, ByRef sFinCode As String, _
                                ByRef cboPeriod As FMerge_LookUp, ByRef cboFromBizSource As FMerge_LookUp, _
                                ByRef cboToBizSource As FMerge_LookUp) As Boolean
        'Remark         : Validating the 
        Dim blnIsValid As Boolean
        Dim dsTranx As DataSet
        Dim sFromBizSource, sToBizSource, strQuery As String

        Try
            blnIsValid = True

            ' Clearing first removes markers left by an earlier validation run, so only the
            ' current failure is shown.
            ErrorProvider.Clear()


            dsTranx = New DataSet

            ' Exit Function returns False on every failure path, because the function's own return
            ' value is never assigned before the final Return. blnIsValid is only a local flag.
            If clsExtended.gf_DetermineIsARProfileExists() = False Then
                gclsError.gf_ErrorHandler("NoARProfile", MessageBoxButtons.OK, MessageBoxIcon.Error, True)

                blnIsValid = False
                Exit Function
            End If

            'Check period 
            'Only Trx is year hsould be checked
            If gTransactionYearType <> "YEAR" Then
                If cboPeriod.Text.Trim = "" Then
                    ErrorProvider.SetError(cboPeriod, clsError.resourcesError.GetString("InvARPeriod"))

                    blnIsValid = False
                    Exit Function
                End If
            End If

            'Check FromBizSource
            If clsARExtended.gf_ARTranxValidatedBiz(ErrorProvider, cboFromBizSource) = False Then

                blnIsValid = False
                Exit Function
            End If

            'Check ToBizSource
            If clsARExtended.gf_ARTranxValidatedBiz(ErrorProvider, cboToBizSource) = False Then

                blnIsValid = False
                Exit Function
            End If

            'Transfer from and to Biz source cannot be same.
            sFromBizSource = cboFromBizSource.Text("Fin_AR_BizSource_Code")
            sToBizSource = cboToBizSource.Text("Fin_AR_BizSource_Code")

            ' Codes are compared as strings. For example, both lookups holding '12' is rejected,
            ' and the message is placed on the To lookup.
            If sFromBizSource = sToBizSource Then
                ErrorProvider.SetError(cboToBizSource, clsError.resourcesError.GetString("InvFromToBizSourceDesc"))

                blnIsValid = False
                Exit Function
            End If

            ' Looks for another record with the same company, year, period and source pair. Here
            ' the month is matched as raw text from the period lookup, not cast as in the other
            ' queries.
            strQuery = "SELECT * FROM Trx_AR_TransferCA WITH (NOLOCK) WHERE CompanyID = '" & Replace(gCompanyID, "'", "''") & "' AND FiscalYear = '" & Replace(gCurrentYear, "'", "''") & "' AND " & _
                      "      FiscalMonth = '" & Replace(cboPeriod.Text("FiscalMonth"), "'", "''") & "' AND       " & _
                      "Fin_AR_From_BizSource_Code = '" & Replace(sFromBizSource, "'", "''") & "' AND       Fin_AR_To_BizSource_Code = '" & Replace(sToBizSource, "'", "''") & "' "

            ' When editing, the record's own code is excluded, so re-saving it unchanged is not a
            ' duplicate. An empty code means a new record, so any match counts.
            If sFinCode <> "" Then
                strQuery = strQuery & " AND Fin_AR_TransferCA_Code <> '" & Replace(sFinCode, "'", "''") & "'"
            End If

            dsTranx = clsConnection.gf_ExecuteDataset(strQuery)

            With dsTranx
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' The period is flagged only when the user picks it. Both source
                            ' lookups are always flagged.
                            If gTransactionYearType <> "YEAR" Then
                                ErrorProvider.SetError(cboPeriod, clsError.resourcesError.GetString("InvalidDuplicateRecords"))
                            End If

                            ErrorProvider.SetError(cboFromBizSource, clsError.resourcesError.GetString("InvalidDuplicateRecords"))
                            ErrorProvider.SetError(cboToBizSource, clsError.resourcesError.GetString("InvalidDuplicateRecords"))

                            blnIsValid = False
                            Exit Function
                        End If
                    End With
                End If
            End With

            Return blnIsValid
        Catch ex As Exception
            ' Unlike the save and delete paths, errors here are reported with the handler flag
            ' False, and the method returns False.
            gclsError.gf_ErrorHandler(ex, False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Deletes one transfer by its code after recording an audit entry. It returns True only when
    ''' the audit insert succeeds and the procedure call raises no exception.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef sFinCode As String, ByRef sFormName As String) As Boolean
        'Remark         : Delete Record
        'Params         : sFinCode - String
        'Return         : True - Record is deleted
        '               : False - Record is not deleted

        Dim sStoredProcedure As String
        Dim sFiscalYear, sFiscalMonth As String
        Dim sCode, sToCode, sDescription, sToDescription As String
        Dim cmdSqlCommand As SqlParameter

        Try
            sFiscalYear = ""
            sFiscalMonth = ""
            sCode = ""
            sDescription = ""
            sToCode = ""
            sToDescription = ""

            ' An empty code exits at once with the default False, so no audit entry is written.
            If sFinCode = "" Then Exit Function

            sStoredProcedure = "Finproc_Trx_AR_TransferCADelete"

            ' The parameter is typed Int while the code is a string, so SqlClient converts it at
            ' execution. A non-numeric code raises an error that is caught below.
            cmdSqlCommand = New SqlParameter("@Fin_AR_TransferCA_Code", SqlDbType.Int)

            cmdSqlCommand.Value = sFinCode

            ' The record's year, month and both source codes are read before deletion, because
            ' they cannot be read afterwards. If the lookup finds nothing, the audit fields stay
            ' as the empty strings set above.
            gf_RetrieveExistingCode(sFinCode, sFiscalYear, sFiscalMonth, sCode, sDescription, sToCode, sToDescription)
            ' When the audit insert fails, the method returns before the stored procedure runs, so
            ' the record remains.
            If clsExtended.gf_AuditTrialInsert(sFormName, "", "", "", "", "", sCode, sDescription, sToCode, sToDescription, sFiscalYear, sFiscalMonth, "", "Delete", False) = False Then
                Return False
            End If

            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sStoredProcedure, {cmdSqlCommand})

            Return True
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Inserts when sFinCode is empty and updates otherwise. Both branches pass the same eight
    ''' parameters, and only the last one differs: an output return code for insert, the record key
    ''' for update. The audit entry is written before the procedure runs.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef sFinCode As String, ByRef cboPeriod As FMerge_LookUp, _
                                  ByRef cboFromBizSource As FMerge_LookUp, ByRef cboToBizSource As FMerge_LookUp, _
                                  ByRef txtAmount As FMerge_NumberBox, ByRef txtRemarks As FMerge_TextBox, _
                                  ByRef sFormName As String) As Boolean
        'Remark         : Save Record
        'Params         : sFinCode - String
        '               : cboPeriod - ComboBox
        '               : cboFromBizSource - ComboBox
        '               : cboToBizSource - ComboBox
        '               : txtAmount - TextBox
        '               : txtRemarks - TextBox
        '               : sFormName - String
        'Return         : True - Record is saved
        '               : False - Record is not saved

        Dim sAuditAction As String = ""
        Dim sStoredProcedure As String

        Dim paraCompanyID As SqlParameter
        Dim paraFiscalYear As SqlParameter
        Dim paraFiscalMonth As SqlParameter
        Dim paraFromBizSource As SqlParameter
        Dim paraToBizSource As SqlParameter
        Dim paraAmount As SqlParameter
        Dim paraRemarks As SqlParameter
        Dim paraReturnCode As SqlParameter


        Try
            'Insert
            paraCompanyID = New SqlParameter("@CompanyID", SqlDbType.Int)
            paraFiscalYear = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            paraFiscalMonth = New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            paraFromBizSource = New SqlParameter("@Fin_AR_From_BizSource_Code", SqlDbType.Int)
            paraToBizSource = New SqlParameter("@Fin_AR_To_BizSource_Code", SqlDbType.Int)
            paraAmount = New SqlParameter("@Amount", SqlDbType.Decimal)
            paraRemarks = New SqlParameter("@Remarks", SqlDbType.NVarChar, 500)
            paraReturnCode = New SqlParameter("@Fin_AR_Trx_ReturnCode", SqlDbType.Int)

            If sFinCode = "" Then
                'insert new data
                sStoredProcedure = "Finproc_Trx_AR_TransferCAInsert"
                ' For insert, the last parameter is an output the procedure fills.
                paraReturnCode.Direction = ParameterDirection.Output
                paraReturnCode.Value = ""
                paraReturnCode.Value = 0
                sAuditAction = "Insert"
            Else
                'update data
                sStoredProcedure = "Finproc_Trx_AR_TransferCAUpdate"

                ' For update, the last array slot is replaced with the record key, so the update
                ' procedure receives @Fin_AR_TransferCA_Code instead of the return code.
                paraReturnCode = New SqlParameter("@Fin_AR_TransferCA_Code", SqlDbType.Int)
                paraReturnCode.Value = sFinCode

                sAuditAction = "Update"
            End If

            paraCompanyID.Value = gCompanyID
            paraFiscalYear.Value = gCurrentYear
            ' Month and source values come from the lookups' keyed columns, the same keys that
            ' gf_Validate used for its duplicate check.
            paraFiscalMonth.Value = cboPeriod.Text("FiscalMonth")
            paraFromBizSource.Value = cboFromBizSource.Text("Fin_AR_BizSource_Code")
            paraToBizSource.Value = cboToBizSource.Text("Fin_AR_BizSource_Code")
            ' Amount and remarks go through the IsDBNumberNull and IsDBStrNull helpers before
            ' being sent to the procedure.
            paraAmount.Value = clsExtended.IsDBNumberNull(txtAmount.Text)
            paraRemarks.Value = clsExtended.IsDBStrNull(txtRemarks.Text)


            ' The audit gets each source's Code column and display text, plus the year and the
            ' month just set on the parameter. If this insert fails, the save is abandoned before
            ' any data changes.
            If clsExtended.gf_AuditTrialInsert(sFormName, "", "", "", "", "", cboFromBizSource.Text("Code"), cboFromBizSource.Text, _
                                   cboToBizSource.Text("Code"), cboToBizSource.Text, _
                                   gCurrentYear, paraFiscalMonth.Value, "", sAuditAction, False) = False Then
                Return False
            End If

            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sStoredProcedure, {paraCompanyID, paraFiscalYear, paraFiscalMonth, _
                                             paraFromBizSource, paraToBizSource, paraAmount, _
                                             paraRemarks, paraReturnCode})

            Return True

        Catch ex As Exception
            gf_SaveRecord = False
            gclsError.gf_ErrorHandler(ex, True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fills the ByRef outputs with the record's year, month and the code and description of both
    ''' sources, using the first matching row. When no row is found, or an error occurs, the
    ''' caller's values are left as passed in.
    ''' </summary>
    Private Function gf_RetrieveExistingCode(ByRef sFinCode As String, _
                                         ByRef sFiscalYear As String, ByRef sFiscalMonth As String, _
                                         ByRef sCode As String, ByRef sDescription As String, _
                                         ByRef sToCode As String, ByRef sToDescription As String) As Boolean
        'Remark         : Retrieve Existing Code
        'Params         : sFinCode - String
        '               : sFiscalYear - String
        '               : sFiscalMonth - String
        '               : sCode - String
        '               : sDescription - String
        '               : sToCode - String
        '               : sToDescription - String

        Dim dsTranx As DataSet
        Dim strQuery As String

        Try
            dsTranx = New DataSet

            ' The filter includes the company, so a code belonging to another company yields no
            ' row.
            strQuery = "SELECT FiscalYear, FiscalMonth, B.Code, B.Description, C.Code AS ToCode, C.Description AS ToDescription FROM Trx_AR_TransferCA A WITH (NOLOCK) INNER JOIN M_AR_BizSource B WITH (NOLOCK) ON " & _
                      "     A.Fin_AR_From_BizSource_Code = B.Fin_AR_BizSource_Code     " & _
                      " INNER JOIN M_AR_BizSource C WITH (NOLOCK) ON A.Fin_AR_To_BizSource_Code = C.Fin_AR_BizSource_Code WHERE A.CompanyID = '" & _
                      Replace(gCompanyID, "'", "''") & "' AND Fin_AR_TransferCA_Code = '" & Replace(sFinCode, "'", "''") & "'"

            dsTranx = clsConnection.gf_ExecuteDataset(strQuery)

            With dsTranx
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' Fields are assigned in order. An exception part way through, for
                            ' example a null column, is swallowed and leaves the earlier outputs
                            ' filled and the later ones unchanged.
                            sFiscalYear = .Rows(0)("FiscalYear")
                            sFiscalMonth = .Rows(0)("FiscalMonth")
                            sCode = .Rows(0)("Code")
                            sDescription = .Rows(0)("Description")
                            sToCode = .Rows(0)("ToCode")
                            sToDescription = .Rows(0)("ToDescription")

                        End If
                    End With
                End If
            End With
        Catch ex As Exception
            'error message is not required.
        End Try
    End Function

    ''' <summary>
    ''' Loads a record by its code and hands the stored month and both source keys to each lookup's
    ''' ReturnID, together with the column name to match on. Returns True even when no row is found,
    ''' leaving the lookups as they were.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, ByRef cboPeriod As FMerge_LookUp, _
                    ByRef cboFromBizSource As FMerge_LookUp, ByRef cboToBizSource As FMerge_LookUp) As Boolean
        'Remark         : Retrieve Record
        'Params         : sFinCode - String
        '               : cboPeriod - ComboBox
        '               : cboFromBizSource - ComboBox
        '               : cboToBizSource - ComboBox
        'Return         : True - Record is retrieved

        Dim dsTranx As DataSet
        Dim strQuery As String

        Try
            dsTranx = New DataSet

            ' This lookup filters on the code alone, without company or year.
            strQuery = "SELECT FiscalMonth, Fin_AR_From_BizSource_Code, Fin_AR_To_BizSource_Code FROM Trx_AR_TransferCA WITH (NOLOCK) WHERE Fin_AR_TransferCA_Code = '" & Replace(sFinCode, "'", "''") & "'"


            dsTranx = clsConnection.gf_ExecuteDataset(strQuery)

            With dsTranx
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            cboPeriod.ReturnID(clsExtended.IsDBStrNull(.Rows(0)("FiscalMonth")), "FiscalMonth")
                            cboFromBizSource.ReturnID(clsExtended.IsDBStrNull(.Rows(0)("Fin_AR_From_BizSource_Code")), "Fin_AR_BizSource_Code")
                            cboToBizSource.ReturnID(clsExtended.IsDBStrNull(.Rows(0)("Fin_AR_To_BizSource_Code")), "Fin_AR_BizSource_Code")
                        End If
                    End With
                End If
            End With

            Return True
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Works the other way round: given a period and the source pair, it puts the matching record's
    ''' code into sFinCode. If nothing matches, sFinCode is left empty, which gf_SaveRecord and
    ''' gf_Validate treat as a new record.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, ByRef sFiscalMonth As String, ByRef cboFromBizSource As FMerge_LookUp, _
                                            ByRef cboToBizSource As FMerge_LookUp) As Boolean
        'Remark         : Retrieve Record
        'Params         : sFinCode - String
        '               : sFiscalMonth - String
        '               : cboFromBizSource - ComboBox
        '               : cboToBizSource - ComboBox
        'Return         : sFinCode       - String

        Dim dsTranx As DataSet
        Dim strQuery As String

        Try
            ' The result is set to True up front, so only the exception path returns False.
            ' Finding no match is still a success.
            gf_RetrieveRecord = True

            dsTranx = New DataSet
            sFinCode = ""

            ' The month is compared as an integer, as in gs_RetrieveRecordIncludeBalBF, so '3' and
            ' '03' match the same record.
            strQuery = "SELECT Fin_AR_TransferCA_Code FROM Trx_AR_TransferCA WITH (NOLOCK) WHERE CompanyID = '" & Replace(gCompanyID, "'", "''") & "' AND FiscalYear = '" & Replace(gCurrentYear, "'", "''") & "' AND " & _
                      "      CAST(FiscalMonth AS INT) = '" & Replace(sFiscalMonth, "'", "''") & "' AND       " & _
                      "Fin_AR_From_BizSource_Code = '" & Replace(cboFromBizSource.Text("Fin_AR_BizSource_Code"), "'", "''") & "' AND       Fin_AR_To_BizSource_Code = '" & Replace(cboToBizSource.Text("Fin_AR_BizSource_Code"), "'", "''") & "'"


            dsTranx = clsConnection.gf_ExecuteDataset(strQuery)

            With dsTranx
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            sFinCode = .Rows(0)("Fin_AR_TransferCA_Code")
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Checks the current UserGroupId against the "MultiUtiliseCA" form key. The default checks
    ''' save permission, and passing False checks delete permission instead.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(Optional ByRef blnIsSave As Boolean = True) As Boolean

        Try
            gf_ValidateUserSecurities = True

            If blnIsSave = True Then
                'Check the user group wether allow for save record.
                gf_ValidateUserSecurities = gf_ValidateAllowSaveForm("MultiUtiliseCA", UserGroupId)
            Else
                'Check the user group wether allow for delete record.
                gf_ValidateUserSecurities = gf_ValidateAllowDeleteForm("MultiUtiliseCA", UserGroupId)
            End If

        Catch ex As Exception
            ' Any error during the permission lookup is reported with the handler flag False and
            ' denies the action by returning False.
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False
        End Try

    End Function
#End Region

End Class
