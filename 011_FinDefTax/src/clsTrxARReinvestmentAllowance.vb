' Supports a reinvestment allowance transaction screen. It fills a summary grid and the period and
' business-source lookups, then reads, validates, saves and deletes single rows of
' Trx_AR_ReinvestmentAllowance. A record is identified by Fin_AR_ReinvestmentAllowance_Code,
' passed around as a string, and an empty string means a record not yet saved. Most queries scope
' themselves to the globals gCompanyID and gCurrentYear. A typical edit looks up the code for a
' period and business source, loads current and brought-forward amounts, validates against
' duplicates, and then saves. Save and delete both write an audit-trail entry before calling their
' stored procedure, and if that entry fails the procedure is not run.
Option Explicit On
Imports DrateTix

''' <summary>
''' Inherits clsData. The screen's logic lives in the overloads below, which take the form's
''' controls ByRef and read or fill them directly.
''' </summary>
Public Class clsTrxARReinvestmentAllowance
    Inherits clsData


#Region "gf_DeleteRecord"

    Public Overrides Function gf_DeleteRecord() As Boolean

    End Function

#End Region

#Region "gf_IntializeForm"

    Public Overrides Function gf_IntializeForm() As Boolean

    End Function

#End Region

#Region "gf_RetrieveRecord"

    Public Overrides Function gf_RetrieveRecord() As DataSet

    End Function
#End Region

#Region "gf_SaveRecord"

    Public Overrides Function gf_SaveRecord() As Boolean

    End Function

#End Region

#Region "gf_Validate"

    Public Overrides Function gf_Validate() As Boolean

    End Function

#End Region

#Region "gf_IntializeForm"

    ''' <summary>
    ''' Binds the summary grid to every saved row for the current company and year, joined to its
    ''' business source. It then sets up the period and business-source lookups through
    ''' clsARExtended. Any exception goes to gclsError with the True flag and is not rethrown.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef dgvSummary As FMerge_DataGridView_Ext, ByRef txtYear As FMerge_TextBox, ByRef cboPeriod As FMerge_LookUp, ByRef lblPeriod As Label, ByRef cboBizSource As FMerge_LookUp) As Boolean
        Dim DS As DataSet
        Dim strSelect As String
        Try
            ' Period 99 is left out of the grid. Ordering uses the integer cast so that periods
            ' sort numerically: months "1", "2", "10" come out in that order, whereas a text sort
            ' would put "10" before "2".
            strSelect = "SELECT Fin_AR_ReinvestmentAllowance_Code, B.Code, B.Description, FiscalMonth " & _
                        "FROM Trx_AR_ReinvestmentAllowance A WITH (NOLOCK) INNER JOIN M_AR_BizSource B WITH (NOLOCK) ON " & _
                        "     A.Fin_AR_BizSource_Code = B.Fin_AR_BizSource_Code WHERE A.CompanyID = '" & EscapeSqlLiteral(gCompanyID) & "' AND " & _
                        "CAST(FiscalMonth as int)<> '99' AND " & _
                        "      FiscalYear = '" & EscapeSqlLiteral(gCurrentYear) & "' ORDER BY CAST(A.FiscalMonth as int)"
            DS = clsConnection.gf_ExecuteDataset(strSelect)
            With dgvSummary.dgvData
                .DataSource = DS.Tables(0)
                .Refresh()
                ' The key column stays in the bound table but is hidden. The remaining columns get
                ' readable headers and fixed widths.
                .Columns("Fin_AR_ReinvestmentAllowance_Code").Visible = False
                .Columns("Code").HeaderText = "Business Source Code"
                .Columns("Code").Width = 120
                .Columns("Description").HeaderText = "Business Source Description"
                .Columns("Description").Width = 220
                .Columns("FiscalMonth").HeaderText = "Period"
                .Columns("FiscalMonth").Width = 85
            End With

            ' The period lookup is prepared together with the year box and the period label, and
            ' only after the grid has been bound.
            Call clsARExtended.gs_ARTranxInitializePeriod(txtYear, cboPeriod, lblPeriod)
            Call clsARExtended.gs_ARTranxInitializeBiz(cboBizSource, True, True)
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Fills the allowance boxes for one period and business source in three steps. First a stored
    ''' procedure returns statutory income and balance brought forward through output parameters.
    ''' Then the row for exactly this period supplies the current amounts and remarks. Finally, sums
    ''' over all earlier periods of the same year fill the brought-forward boxes.
    ''' </summary>
    Public Sub gs_RetrieveRecordIncludeBalBF(ByRef cboBizSource As FMerge_LookUp, ByRef sFiscalMonth As String, ByRef txtStatutory As FMerge_NumberBox, ByRef txtBalanceBF As FMerge_NumberBox, ByRef txtHistoricalAdjustment As FMerge_NumberBox, ByRef txtCurrent As FMerge_NumberBox, ByRef txtCurrentAmtForfeited As FMerge_NumberBox, ByRef txtUtilised As FMerge_NumberBox, ByRef txtBFCurrent As FMerge_NumberBox, ByRef txtBFAmtForfeited As FMerge_NumberBox, ByRef txtBFUtilised As FMerge_NumberBox, ByRef txtRemarks As FMerge_TextBox)
        Dim DS As DataSet
        Dim strSelect As String
        Dim pCompanyID As SqlClient.SqlParameter
        Dim pYear As SqlClient.SqlParameter
        Dim pPeriod As SqlClient.SqlParameter
        Dim pBizSource As SqlClient.SqlParameter
        Dim pStatutoryIncome As SqlClient.SqlParameter
        Dim pBalanceBF As SqlClient.SqlParameter
        Dim sStoredProcedure As String

        Try
            DS = New DataSet
            sStoredProcedure = "Finproc_Trx_AR_ReinvestmentAllowance_Computation"

            ' Company, year and period go in as text, and the business source goes in as an
            ' integer key read from the lookup's Fin_AR_BizSource_Code column.
            pCompanyID = New SqlClient.SqlParameter("@sCompanyID", SqlDbType.NVarChar, 20)
            pYear = New SqlClient.SqlParameter("@sYear", SqlDbType.NVarChar, 20)
            pPeriod = New SqlClient.SqlParameter("@sPeriod", SqlDbType.NVarChar, 20)
            pBizSource = New SqlClient.SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.Int)
            pStatutoryIncome = New SqlClient.SqlParameter("@nStatutoryIncome", SqlDbType.Float)
            pBalanceBF = New SqlClient.SqlParameter("@nBalanceBF ", SqlDbType.Float)

            pCompanyID.Value = gCompanyID
            pYear.Value = gCurrentYear
            pPeriod.Value = sFiscalMonth
            pBizSource.Value = cboBizSource.Text("Fin_AR_BizSource_Code")
            ' These two parameters are outputs. Their values are only meaningful after
            ' gf_ExecuteStoredProcedure returns, which is when they are read below.
            pStatutoryIncome.Direction = ParameterDirection.Output
            pBalanceBF.Direction = ParameterDirection.Output

            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sStoredProcedure, pCompanyID, pYear, pPeriod, pBizSource, pStatutoryIncome, pBalanceBF)

            ' Each output is passed through IsDBNumberNull before formatting, since the procedure
            ' may leave an output as DBNull.
            txtStatutory.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(pStatutoryIncome.Value), False)
            txtBalanceBF.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(pBalanceBF.Value), False)

            ' The period test casts FiscalMonth to int, so a stored "03" and a stored "3" both
            ' match when sFiscalMonth is "3".
            strSelect = "SELECT HistoricalAdjustment, CurrentYear, AmountForfeithed, Utilised, Description " & _
                        "FROM Trx_AR_ReinvestmentAllowance WITH (NOLOCK) WHERE CompanyID ='" & EscapeSqlLiteral(gCompanyID) & "' AND " & _
                        "FiscalYear ='" & EscapeSqlLiteral(gCurrentYear) & "' AND " & _
                        "      CAST(FiscalMonth as int)='" & EscapeSqlLiteral(sFiscalMonth) & "' AND " & _
                        "      Fin_AR_BizSource_Code = '" & EscapeSqlLiteral(cboBizSource.Text("Fin_AR_BizSource_Code")) & "'"
            DS = clsConnection.gf_ExecuteDataset(strSelect)
            With DS
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        ' Without a matching row only the remarks box is cleared. The four amount
                        ' boxes keep whatever they showed before.
                        If .Rows.Count > 0 Then
                            txtHistoricalAdjustment.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(.Rows(0).Item("HistoricalAdjustment")), False)
                            txtCurrent.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(.Rows(0).Item("CurrentYear")), False)
                            txtCurrentAmtForfeited.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(.Rows(0).Item("AmountForfeithed")), False)
                            txtUtilised.Text = clsExtended.FormatNumber(clsExtended.IsDBNumberNull(.Rows(0).Item("Utilised")), False)
                            txtRemarks.Text = clsExtended.IsDBStrNull(.Rows(0).Item("Description"))
                        Else
                            txtRemarks.Text = ""
                        End If
                    End With
                End If
            End With

            ' ISNULL around each SUM makes the query return one row of zeros when no earlier
            ' period exists. For period "1", no rows have a month below 1, so all three
            ' brought-forward boxes show 0.
            strSelect = "SELECT ISNULL(SUM(CurrentYear),0) AS CurrentYear, ISNULL(SUM(AmountForfeithed),0) AS AmountForfeithed, " & _
                        "       ISNULL(SUM(Utilised),0) AS Utilised FROM Trx_AR_ReinvestmentAllowance WITH (NOLOCK) WHERE CompanyID ='" & EscapeSqlLiteral(gCompanyID) & "' AND " & _
                        "FiscalYear = '" & EscapeSqlLiteral(gCurrentYear) & "' AND " & _
                        "      CAST(FiscalMonth as int) < '" & EscapeSqlLiteral(sFiscalMonth) & "' AND " & _
                        "      Fin_AR_BizSource_Code = '" & EscapeSqlLiteral(cboBizSource.Text("Fin_AR_BizSource_Code")) & "'"

            DS = clsConnection.gf_ExecuteDataset(strSelect)
            With DS
                If .Tables.Count > 0 Then
                    With .Tables(0)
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


#End Region

#Region "gf_Validate"

    ''' <summary>
    ''' Runs its checks in a fixed order and stops at the first failure: an AR profile must exist, a
    ''' period must be chosen unless the year type is "YEAR", the business source must pass
    ''' clsARExtended, and no other record may share this company, year, period and business source.
    ''' It returns True only when all checks pass.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef ErrorProvider As ErrorProvider, ByRef sFinCode As String, ByRef cboPeriod As FMerge_LookUp, ByRef cboBizSource As FMerge_LookUp) As Boolean
        Dim DS As DataSet
        Dim strSelect As String
        Try
            gf_Validate = True
            ' Markers from an earlier attempt are cleared first, so only the failure found in this
            ' run is shown.
            ErrorProvider.Clear()

            DS = New DataSet
            ' A missing AR profile is reported as a message box rather than a field marker,
            ' because it concerns no single control.
            If clsExtended.gf_DetermineIsARProfileExists() = False Then
                gclsError.gf_ErrorHandler("NoARProfile", MessageBoxButtons.OK, MessageBoxIcon.Hand, True)
                gf_Validate = False
                Exit Function
            End If

            ' When gTransactionYearType is "YEAR", the period lookup is not required to hold a
            ' value.
            If gTransactionYearType <> "YEAR" Then
                If cboPeriod.Text.Trim = "" Then
                    ErrorProvider.SetError(cboPeriod, clsError.resourcesError.GetString("InvARPeriod"))
                    gf_Validate = False
                    Exit Function
                End If
            End If

            If clsARExtended.gf_ARTranxValidatedBiz(ErrorProvider, cboBizSource) = False Then
                gf_Validate = False
                Exit Function
            End If

            ' The duplicate check compares FiscalMonth as text against the lookup's FiscalMonth
            ' value, with no integer cast.
            strSelect = "SELECT * FROM Trx_AR_ReinvestmentAllowance WITH (NOLOCK) WHERE CompanyID = '" & EscapeSqlLiteral(gCompanyID) & "' AND " & _
                        "FiscalYear = '" & EscapeSqlLiteral(gCurrentYear) & "' AND " & _
                        "      FiscalMonth = '" & EscapeSqlLiteral(cboPeriod.Text("FiscalMonth")) & "' AND " & _
                        "      Fin_AR_BizSource_Code = '" & EscapeSqlLiteral(cboBizSource.Text("Fin_AR_BizSource_Code")) & "'"
            ' While editing, the record's own code is excluded. Otherwise re-saving record "15"
            ' unchanged would find itself and be flagged as a duplicate.
            If sFinCode <> "" Then
                strSelect = strSelect & " AND Fin_AR_ReinvestmentAllowance_Code <> '" & EscapeSqlLiteral(sFinCode) & "'"
            End If

            DS = clsConnection.gf_ExecuteDataset(strSelect)
            With DS
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' The period marker is set only when periods apply, while the
                            ' business-source marker is always set on a duplicate.
                            If gTransactionYearType <> "YEAR" Then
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
            ' Exceptions here are passed to the handler with False, and the record is treated as
            ' invalid.
            gclsError.gf_ErrorHandler(ex, False)
            gf_Validate = False
        End Try
    End Function

#End Region

#Region "gf_DeleteRecord"

    ''' <summary>
    ''' Deletes one record in this order: read its year, month, business-source code and
    ''' description, write a "Delete" audit entry, then call the delete procedure. A failure at any
    ''' step leaves the row in place and returns False.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef sFinCode As String, ByRef sFormName As String) As Boolean
        Dim pFinCode As SqlClient.SqlParameter
        Dim sStoredProcedure As String
        Dim sFiscalYear As String
        Dim sFiscalMonth As String
        Dim sCode As String
        Dim sDescription As String

        Try
            sFiscalYear = ""
            sFiscalMonth = ""
            sCode = ""
            sDescription = ""

            ' An empty code exits before any database work and returns the Boolean default, False.
            If sFinCode = "" Then Exit Function

            sStoredProcedure = "Finproc_Trx_AR_ReinvestmentAllowanceDelete"
            pFinCode = New SqlClient.SqlParameter("@Fin_AR_ReinvestmentAllowance_Code", SqlDbType.Int)
            ' The code arrives as a string and is assigned to an Int parameter, so it must hold
            ' digits for the procedure call to succeed.
            pFinCode.Value = sFinCode

            ' The descriptive fields must be read before the delete, because the row no longer
            ' exists afterwards.
            If gf_RetrieveExistingCode(sFinCode, sFiscalYear, sFiscalMonth, sCode, sDescription) = False Then
                gf_DeleteRecord = False
                Exit Function
            End If
            If clsExtended.gf_AuditTrialInsert(sFormName, "", "", "", "", "", sCode, sDescription, "", "", sFiscalYear, sFiscalMonth, "", "Delete", False) = False Then
                gf_DeleteRecord = False
                Exit Function
            End If

            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sStoredProcedure, pFinCode)

            gf_DeleteRecord = True
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_DeleteRecord = False
        End Try
    End Function

#End Region

#Region "gf_SaveRecord"

    ''' <summary>
    ''' Inserts when sFinCode is empty and updates otherwise. Both paths share the same value
    ''' parameters and write an audit entry tagged "Insert" or "Update" before the procedure runs.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef sFinCode As String, _
                  ByRef cboPeriod As FMerge_LookUp, _
                  ByRef cboBizSource As FMerge_LookUp, _
                  ByRef txtHistoricalAdjustment As FMerge_NumberBox, _
                  ByRef txtCurrent As FMerge_NumberBox, _
                  ByRef txtCurrentAmtForfeited As FMerge_NumberBox, _
                  ByRef txtUtilised As FMerge_NumberBox, _
                  ByRef txtRemarks As FMerge_TextBox, _
                  ByRef sFormName As String) As Boolean

        Dim pCompanyID As SqlClient.SqlParameter
        Dim pFiscalYear As SqlClient.SqlParameter
        Dim pFiscalMonth As SqlClient.SqlParameter
        Dim pBizSource As SqlClient.SqlParameter
        Dim pHistoricalAdjustment As SqlClient.SqlParameter
        Dim pCurrentYear As SqlClient.SqlParameter
        Dim pAmtForfeited As SqlClient.SqlParameter
        Dim pUtilised As SqlClient.SqlParameter
        Dim pRemarks As SqlClient.SqlParameter
        Dim pFinCode As SqlClient.SqlParameter
        Dim sStoredProcedure As String
        Dim sActionType As String

        Try
            sActionType = ""

            pCompanyID = New SqlClient.SqlParameter("@CompanyID", SqlDbType.Int)
            pFiscalYear = New SqlClient.SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            pFiscalMonth = New SqlClient.SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            pBizSource = New SqlClient.SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.Int)
            pHistoricalAdjustment = New SqlClient.SqlParameter("@HistoricalAdjustment", SqlDbType.Decimal)
            pCurrentYear = New SqlClient.SqlParameter("@CurrentYear", SqlDbType.Decimal)
            pAmtForfeited = New SqlClient.SqlParameter("@AmountForfeithed", SqlDbType.Decimal)
            pUtilised = New SqlClient.SqlParameter("@Utilised", SqlDbType.Decimal)
            pRemarks = New SqlClient.SqlParameter("@Description", SqlDbType.NVarChar, 100)
            pFinCode = New SqlClient.SqlParameter("@Fin_AR_Trx_ReturnCode", SqlDbType.Int)

            ' The insert path declares the code parameter as an output named
            ' @Fin_AR_Trx_ReturnCode.
            If sFinCode = "" Then
                sStoredProcedure = "Finproc_Trx_AR_ReinvestmentAllowanceInsert"
                pFinCode.Direction = ParameterDirection.Output
                pFinCode.Value = ""
                pFinCode.Value = 0
                sActionType = "Insert"
            Else
                sStoredProcedure = "Finproc_Trx_AR_ReinvestmentAllowanceUpdate"
                ' The update path replaces that parameter with an input named
                ' @Fin_AR_ReinvestmentAllowance_Code holding the existing code, which is passed in
                ' the same final argument position.
                pFinCode = New SqlClient.SqlParameter("@Fin_AR_ReinvestmentAllowance_Code", SqlDbType.Int)
                pFinCode.Value = sFinCode
                sActionType = "Update"
            End If

            pCompanyID.Value = gCompanyID
            pFiscalYear.Value = gCurrentYear
            pFiscalMonth.Value = cboPeriod.Text("FiscalMonth")
            pBizSource.Value = cboBizSource.Text("Fin_AR_BizSource_Code")
            ' The four amounts are read from the number boxes' text through IsDBNumberNull. The
            ' remarks go through IsDBStrNull into an NVarChar(100) parameter.
            pHistoricalAdjustment.Value = clsExtended.IsDBNumberNull(txtHistoricalAdjustment.Text)
            pCurrentYear.Value = clsExtended.IsDBNumberNull(txtCurrent.Text)
            pAmtForfeited.Value = clsExtended.IsDBNumberNull(txtCurrentAmtForfeited.Text)
            pUtilised.Value = clsExtended.IsDBNumberNull(txtUtilised.Text)
            pRemarks.Value = clsExtended.IsDBStrNull(txtRemarks.Text)

            'AUDIT TRIAIL***********************************************************

            If clsExtended.gf_AuditTrialInsert(sFormName, "", "", "", "", "", cboBizSource.Text("Code"), cboBizSource.Text, "", "", _
                gCurrentYear, pFiscalMonth.Value, "", sActionType, False) = False Then
                gf_SaveRecord = False
                Exit Function
            End If

            ' This is reached only after the audit entry succeeds. The entry records the
            ' business-source code, the lookup's display text, the current year and the period.
            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sStoredProcedure, pCompanyID, pFiscalYear, _
                            pFiscalMonth, pBizSource, pHistoricalAdjustment, pCurrentYear, pAmtForfeited, pUtilised, pRemarks, pFinCode)

            gf_SaveRecord = True
        Catch ex As Exception
            gf_SaveRecord = False
            gclsError.gf_ErrorHandler(ex, True)
            gf_SaveRecord = False
        End Try
    End Function

#End Region

#Region "gf_Retrieve Existing Code"

    ''' <summary>
    ''' Looks up a record's fiscal year and month, plus the code and description of its business
    ''' source, and returns them through the ByRef strings. If no row matches, the strings keep the
    ''' values the caller passed in and the function still returns True. It returns False only on an
    ''' exception.
    ''' </summary>
    Private Function gf_RetrieveExistingCode(ByRef sFinCode As String, ByRef sFiscalYear As String, _
                ByRef sFiscalMonth As String, ByRef sCode As String, ByRef sDescription As String) As Boolean
        Dim DS As DataSet
        Dim strSelect As String

        Try
            DS = New DataSet

            ' Code and Description come from the joined M_AR_BizSource row, so the audit entry
            ' describes the business source rather than the allowance row.
            strSelect = "SELECT FiscalYear, FiscalMonth, Code, B.Description FROM Trx_AR_ReinvestmentAllowance A WITH (NOLOCK) INNER JOIN M_AR_BizSource B WITH (NOLOCK) ON " & _
                        "     A.Fin_AR_BizSource_Code = B.Fin_AR_BizSource_Code WHERE A.CompanyID = '" & EscapeSqlLiteral(gCompanyID) & "' AND " & _
                        "Fin_AR_ReinvestmentAllowance_Code = '" & EscapeSqlLiteral(sFinCode) & "'"

            DS = clsConnection.gf_ExecuteDataset(strSelect)
            With DS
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
            gf_RetrieveExistingCode = True
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_RetrieveExistingCode = False
        End Try
    End Function

#End Region

#Region "gf_RetrieveRecord"

    ''' <summary>
    ''' Loads a record by its code and sets the period and business-source lookups from its stored
    ''' FiscalMonth and Fin_AR_BizSource_Code. This query does not filter on company. When no row
    ''' matches, both lookups are left unchanged and the result is still True.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, _
                                      ByRef cboPeriod As FMerge_LookUp, _
                                      ByRef cboBizSource As FMerge_LookUp _
     ) As Boolean
        Dim DS As DataSet
        Dim strSelect As String

        Try
            DS = New DataSet
            strSelect = "SELECT FiscalMonth, Fin_AR_BizSource_Code FROM Trx_AR_ReinvestmentAllowance WITH (NOLOCK) WHERE Fin_AR_ReinvestmentAllowance_Code = '" & EscapeSqlLiteral(sFinCode) & "'"

            DS = clsConnection.gf_ExecuteDataset(strSelect)
            With DS
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' ReturnID receives the stored value together with the name of the
                            ' lookup column it belongs to.
                            Call cboPeriod.ReturnID(clsExtended.IsDBStrNull(.Rows(0).Item("FiscalMonth")), "FiscalMonth")
                            Call cboBizSource.ReturnID(clsExtended.IsDBStrNull(.Rows(0).Item("Fin_AR_BizSource_Code")), "Fin_AR_BizSource_Code")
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
    ''' Finds the code of the record for this company, year, period and business source. The code is
    ''' written into sFinCode, which the other methods use to choose between update and insert.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, ByRef sFiscalMonth As String, ByRef cboBizSource As FMerge_LookUp) As Boolean
        Dim DS As DataSet
        Dim strSelect As String

        Try
            gf_RetrieveRecord = True
            DS = New DataSet

            ' Resetting sFinCode first means that when no record matches, the caller sees an empty
            ' code and treats the entry as new.
            sFinCode = ""
            strSelect = "SELECT Fin_AR_ReinvestmentAllowance_Code FROM Trx_AR_ReinvestmentAllowance WITH (NOLOCK) WHERE CompanyID = '" & EscapeSqlLiteral(gCompanyID) & "' AND " & _
                        "FiscalYear = '" & EscapeSqlLiteral(gCurrentYear) & "' AND " & _
                        "      FiscalMonth = '" & EscapeSqlLiteral(sFiscalMonth) & "' AND " & _
                        "Fin_AR_BizSource_Code = '" & EscapeSqlLiteral(cboBizSource.Text("Fin_AR_BizSource_Code")) & "'"

            DS = clsConnection.gf_ExecuteDataset(strSelect)
            With DS
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' Only the first row is read. gf_Validate's duplicate check is meant
                            ' to keep at most one row per combination.
                            sFinCode = .Rows(0).Item("Fin_AR_ReinvestmentAllowance_Code")
                        End If
                    End With
                End If
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_RetrieveRecord = False
        End Try
    End Function

#End Region

#Region "EscapeSqlLiteral"

    ''' <summary>
    ''' Makes a value usable inside a single-quoted SQL literal by doubling each quote. For example,
    ''' AB'C becomes AB''C. Convert.ToString turns Nothing into an empty string.
    ''' </summary>
    Private Shared Function EscapeSqlLiteral(ByVal oValue As Object) As String
        Return Convert.ToString(oValue).Replace("'", "''")
    End Function

#End Region

#Region "gf_ValidateUserSecurities"

    ''' <summary>
    ''' Checks whether the current user group may save (blnIsSave True) or delete (False) for the
    ''' form code "MultiTaxIncentive". It returns the permission result, or False on an exception.
    ''' </summary>
    Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean
        Dim strFormCode As String
        Dim strUserGroupId As String
        Try
            gf_ValidateUserSecurities = True

            If blnIsSave Then
                'Validate allow to save
                strFormCode = "MultiTaxIncentive"
                ' UserGroupId is copied into a local, passed ByRef to the permission check, and
                ' then copied back, so any change the check makes to the group id reaches the
                ' shared value.
                strUserGroupId = UserGroupId
                gf_ValidateUserSecurities = gf_ValidateAllowSaveForm(strFormCode, strUserGroupId)
                UserGroupId = strUserGroupId
            Else
                'Validate allow to delete
                strFormCode = "MultiTaxIncentive"
                strUserGroupId = UserGroupId
                gf_ValidateUserSecurities = gf_ValidateAllowDeleteForm(strFormCode, strUserGroupId)
                UserGroupId = strUserGroupId
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False
        End Try
    End Function

#End Region

End Class
