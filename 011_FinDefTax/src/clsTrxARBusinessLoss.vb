' Backs a screen that records business loss amounts for one company and fiscal year, split by
' period and business source. Each period and source pair is stored as two Trx_AR_BusinessLoss
' rows, one coded BUSINESSLOSSESS for the historical adjustment and one coded BUSSINESSFORFEITED
' for the forfeited amount. The form is expected to call gf_Validate before gf_SaveRecord, which
' writes both rows. gs_RetrieveRecordIncludeBalBF reads both amounts back and fetches the computed
' totals from a stored procedure. Every query and procedure is scoped by the global gCompanyID and
' gCurrentYear, and the period check depends on gTransactionYearType.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

''' <summary>
''' Queries are run through the inherited gf_ExecuteDataset and gf_ExecuteStoredProcedure, so
''' connection handling stays in clsData.
''' </summary>
Public Class clsTrxARBusinessLoss
    Inherits clsData

#Region "General Function"

    Public Overrides Function gf_IntializeForm() As Boolean

    End Function

    Public Overrides Function gf_SaveRecord() As Boolean

    End Function

    Public Overrides Function gf_DeleteRecord() As Boolean

    End Function

    Public Overrides Function gf_RetrieveRecord() As System.Data.DataSet
        ' TO FIX COMPILE ERROR

    End Function

    Public Overrides Function gf_Validate() As Boolean

    End Function

    ''' <summary>
    ''' Doubles each apostrophe so that a value placed between the single quotes of the SQL text
    ''' stays one literal, e.g. O'Brien becomes O''Brien. Every string-built query in this class
    ''' wraps its values with it.
    ''' </summary>
    Private Function gf_SqlValue(ByVal sValue As String) As String
        Return Replace(sValue, "'", "''")
    End Function
#End Region

#Region "Tranx Year"

    ''' <summary>
    ''' Fills the summary grid with the BUSINESSLOSSESS rows only, one per period and source,
    ''' because the forfeited row shares the same period and source and would show as a duplicate
    ''' line. It then prepares the period and business source controls.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef dgvSummary As DrateTix.FMerge_DataGridView_Ext, _
                                     ByRef txtYear As DrateTix.FMerge_TextBox, _
                                     ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                     ByRef lblPeriod As System.Windows.Forms.Label, _
                                     ByRef cboBizSource As DrateTix.FMerge_LookUp) As Boolean

        Dim Dataset As DataSet
        Dim sSQL As String
        Try

            ' FiscalMonth is cast to int for the 99 filter and for the sort, so months order 1, 2,
            ' 10 rather than the text order 1, 10, 2.
            sSQL = "SELECT Fin_AR_BusinessLoss_Code, B.Code, B.Description, FiscalMonth" & _
                    " FROM Trx_AR_BusinessLoss A WITH (NOLOCK)" & _
                    " INNER JOIN M_AR_BizSource B WITH (NOLOCK) ON" & _
                    "      A.Fin_AR_BizSource_Code = B.Fin_AR_BizSource_Code" & _
                    " WHERE A.CompanyID = '" & gf_SqlValue(gCompanyID) & "'" & _
                    " AND A.Code = 'BUSINESSLOSSESS' AND CAST(FiscalMonth as int)<> '99' AND" & _
                    "       FiscalYear = '" & gf_SqlValue(gCurrentYear) & "'" & _
                    " ORDER BY CAST(A.FiscalMonth as int)"

            Dataset = gf_ExecuteDataset(sSQL)

            With dgvSummary.dgvData
                ' The column setup below looks columns up by the names in the SELECT, so renaming
                ' or dropping a selected column breaks these With blocks.
                .DataSource = Dataset.Tables(0)
                .Refresh()
                With .Columns("Fin_AR_BusinessLoss_Code")
                    .Visible = False
                End With
                With .Columns("Code")
                    .HeaderText = "Business Source Code"
                    .Width = 120
                End With
                With .Columns("Description")
                    .HeaderText = "Business Source Description"
                    .Width = 220
                End With
                With .Columns("FiscalMonth")
                    .HeaderText = "Period"
                    .Width = 85
                End With
            End With

            ' Runs after the grid is bound, so a failing query skips the control setup and goes
            ' straight to the error handler.
            gs_ARTranxInitializePeriod(txtYear, cboPeriod, lblPeriod)
            gs_ARTranxInitializeBiz(cboBizSource, True, False)

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

#End Region

#Region "Validation of Age to Year of Assessment"

    ''' <summary>
    ''' Shows the saved amounts for the chosen period and source, then the totals computed on the
    ''' server. Two plain reads fill the historical adjustment and forfeited boxes. A stored
    ''' procedure then returns the aggregate loss, chargeable income and balance brought forward
    ''' through output parameters.
    ''' </summary>
    Public Sub gs_RetrieveRecordIncludeBalBF(ByRef cboBizSource As DrateTix.FMerge_LookUp, _
                                             ByRef sFiscalMonth As String, _
                                             ByRef txtHistAdj As DrateTix.FMerge_NumberBox, _
                                             ByRef txtForfeited As DrateTix.FMerge_NumberBox, _
                                             ByRef txtAggregateLoss As DrateTix.FMerge_NumberBox, _
                                             ByRef txtChargeableIncome As DrateTix.FMerge_NumberBox, _
                                             ByRef txtBF As DrateTix.FMerge_NumberBox)

        Dim Dataset As DataSet
        Dim sSQL As String
        Dim sSPName As String
        Dim ParamSqlYear, ParamSqlCompID, ParamSqlPeriod, _
            ParamSqlBizSourceID, ParamSqlAggrLoss, _
            ParamSqlChargeable, ParamSqlBalBF As SqlParameter

        Try

            Dataset = New DataSet

            ' Because FiscalMonth is cast to int and the quoted period is converted to int for the
            ' comparison, both "3" and "03" match month 3.
            sSQL = "SELECT * FROM Trx_AR_BusinessLoss WITH (NOLOCK) WHERE CompanyID ='" & gf_SqlValue(gCompanyID) & _
                   "' AND FiscalYear ='" & gf_SqlValue(gCurrentYear) & "' AND " & _
                   "      CAST(FiscalMonth as int) = '" & gf_SqlValue(sFiscalMonth) & "' AND Code ='BUSINESSLOSSESS' AND " & _
                   "      Fin_AR_BizSource_Code = '" & gf_SqlValue(cboBizSource.Text("Fin_AR_BizSource_Code")) & "'"
            Dataset = gf_ExecuteDataset(sSQL)

            With Dataset
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' With Option Strict Off, False becomes 0 decimal places for
                            ' FormatNumber, so an amount of 1234.56 displays as a whole number
                            ' with group separators, such as 1,235 under a culture that uses
                            ' commas.
                            txtHistAdj.Text = FormatNumber(IsDBNumberNull(.Rows(0)("Amount")), False)
                        Else
                            ' A missing row shows as zero, so a period that has not been saved yet
                            ' still shows valid numbers.
                            txtHistAdj.Text = 0
                        End If
                    End With
                End If
            End With

            Dataset = Nothing

            ' Same lookup as above but for the forfeited row of the same period and source.
            sSQL = "SELECT * FROM Trx_AR_BusinessLoss WITH (NOLOCK) WHERE CompanyID ='" & gf_SqlValue(gCompanyID) & _
                   "' AND FiscalYear ='" & gf_SqlValue(gCurrentYear) & "' AND " & _
                   "      CAST(FiscalMonth as int)= '" & gf_SqlValue(sFiscalMonth) & "' AND Code ='BUSSINESSFORFEITED' AND " & _
                   "      Fin_AR_BizSource_Code = '" & gf_SqlValue(cboBizSource.Text("Fin_AR_BizSource_Code")) & "'"
            Dataset = gf_ExecuteDataset(sSQL)

            With Dataset
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            txtForfeited.Text = FormatNumber(IsDBNumberNull(.Rows(0)("Amount")), False)
                        Else
                            txtForfeited.Text = 0
                        End If
                    End With
                End If
            End With

            sSPName = "Finproc_Trx_AR_BusinessLosses_Computation"

            ParamSqlYear = New SqlParameter("@sYear", SqlDbType.NVarChar, 20)
            ParamSqlCompID = New SqlParameter("@sCompanyID", SqlDbType.NVarChar, 20)
            ParamSqlPeriod = New SqlParameter("@sPeriod", SqlDbType.NVarChar, 20)
            ParamSqlBizSourceID = New SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.Int)
            ' Precision 22 with scale 7 allows up to 15 digits before the decimal point and 7
            ' after. The three outputs share this shape.
            ParamSqlAggrLoss = New SqlParameter("@nAggregate", SqlDbType.Decimal) With {.Precision = 22, .Scale = 7}
            ParamSqlChargeable = New SqlParameter("@nChargeable", SqlDbType.Decimal) With {.Precision = 22, .Scale = 7}
            ParamSqlBalBF = New SqlParameter("@nBalanceBF", SqlDbType.Decimal) With {.Precision = 22, .Scale = 7}

            ParamSqlYear.Value = gCurrentYear
            ParamSqlCompID.Value = gCompanyID
            ParamSqlPeriod.Value = sFiscalMonth
            ParamSqlBizSourceID.Value = cboBizSource.Text("Fin_AR_BizSource_Code")
            ' Only the three totals are outputs. Their values can be read only after
            ' gf_ExecuteStoredProcedure has run the command.
            ParamSqlAggrLoss.Direction = ParameterDirection.Output
            ParamSqlChargeable.Direction = ParameterDirection.Output
            ParamSqlBalBF.Direction = ParameterDirection.Output

            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSPName, ParamSqlYear, ParamSqlCompID, _
                                      ParamSqlPeriod, ParamSqlBizSourceID, ParamSqlAggrLoss, ParamSqlChargeable, _
                                      ParamSqlBalBF)

            txtAggregateLoss.Text = FormatNumber(IsDBNumberNull(ParamSqlAggrLoss.Value), False)
            txtChargeableIncome.Text = FormatNumber(IsDBNumberNull(ParamSqlChargeable.Value), False)
            txtBF.Text = FormatNumber(IsDBNumberNull(ParamSqlBalBF.Value), False)

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Sub

#End Region

#Region "INsert/update delete and validation"

    ''' <summary>
    ''' Checks are run in a fixed order, and the first failure returns False. The order is: the AR
    ''' profile must exist, then a period is required unless the transaction year type is YEAR, then
    ''' the business source must pass its own check, and finally no other loss row may already exist
    ''' for the same year, period and source.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef ErrorProvider As System.Windows.Forms.ErrorProvider, _
                                ByRef sFinCode As String, ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                ByRef cboBizSource As DrateTix.FMerge_LookUp) As Boolean

        Dim Dataset As DataSet
        Dim sSQL As String

        Try

            ' Starts as True, so a run that reaches the end with no failures passes. Each early
            ' Exit Function leaves the False set just before it.
            gf_Validate = True

            Call ErrorProvider.Clear()

            Dataset = New DataSet

            If gf_DetermineIsARProfileExists() = False Then
                gclsError.gf_ErrorHandler("NoARProfile", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error, True)
                Return False
            End If

            'Include year validation
            If gTransactionYearType <> "YEAR" Then
                If cboPeriod.Text.Trim = "" Then
                    ErrorProvider.SetError(cboPeriod, resourcesError.GetString("InvARPeriod"))
                    gf_Validate = False
                    Exit Function
                End If
            End If

            If gf_ARTranxValidatedBiz(ErrorProvider, cboBizSource) = False Then
                gf_Validate = False
                Exit Function
            End If

            ' Here FiscalMonth is compared as stored text with the lookup's FiscalMonth value, not
            ' cast to int.
            sSQL = "SELECT * FROM Trx_AR_BusinessLoss WITH (NOLOCK) WHERE CompanyID = '" & gf_SqlValue(gCompanyID) & "'" & _
                    " AND FiscalYear = '" & gf_SqlValue(gCurrentYear) & "' AND " & _
                   "       FiscalMonth = '" & gf_SqlValue(cboPeriod.Text("FiscalMonth")) & "' AND " & _
                   "       Fin_AR_BizSource_Code = '" & gf_SqlValue(cboBizSource.Text("Fin_AR_BizSource_Code")) & _
                   "' AND " & _
                   "       Code = 'BUSINESSLOSSESS'"
            ' When an existing record is being edited, its own key is excluded. For example,
            ' re-saving record 15 in period 3 finds only itself, so no duplicate is reported. A
            ' new record passes an empty key and is checked against every row.
            If sFinCode <> "" Then
                sSQL = sSQL & " AND Fin_AR_BusinessLoss_Code <> '" & gf_SqlValue(sFinCode) & "'"
            End If
            Dataset = gf_ExecuteDataset(sSQL)

            With Dataset
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then

                            'Included year validation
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
            gclsError.gf_ErrorHandler(ex, False)
            gf_Validate = False
        End Try
    End Function

    ''' <summary>
    ''' Writes an audit entry and then deletes through a stored procedure. An empty sFinCode leaves
    ''' the function at once with its default False. If the audit insert fails, the delete is not
    ''' run.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef sFinCode As String, _
               ByRef cboPeriod As DrateTix.FMerge_LookUp, _
               ByRef cboBizSource As DrateTix.FMerge_LookUp, _
               ByRef sFormName As String) As Boolean
        Dim sFiscalYear, sFiscalMonth, sCode, sDescription As String
        Dim sSPName As String
        Dim ParamSqlCoID, ParamSqlYear, ParamSqlPeriod, ParamSqlBizCode As SqlParameter


        Try

            ' Blank defaults are the audit values used when gf_RetrieveExistingCode finds no row
            ' for sFinCode.
            sFiscalMonth = "" : sCode = "" : sFiscalYear = "" : sDescription = ""

            If sFinCode = "" Then
                Exit Function
            End If

            sSPName = "Finproc_Trx_AR_BusinessLossDelete"

            ParamSqlCoID = New SqlParameter("@CompanyID", SqlDbType.Int)
            ParamSqlYear = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            ParamSqlPeriod = New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            ParamSqlBizCode = New SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.Int)


            ' The delete procedure is keyed by company, year, period and source taken from the
            ' lookups. sFinCode is used only to read the audit details.
            ParamSqlCoID.Value = gCompanyID
            ParamSqlYear.Value = gCurrentYear
            ParamSqlPeriod.Value = cboPeriod.Text("FiscalMonth")
            ParamSqlBizCode.Value = cboBizSource.Text("Fin_AR_BizSource_Code")

            'Retrieve Existing Record for audit trail
            gf_RetrieveExistingCode(sFinCode, sFiscalYear, sFiscalMonth, sCode, sDescription)

            If gf_AuditTrialInsert(sFormName, "", "", "", "", "", sCode, sDescription, "", "", sFiscalYear, sFiscalMonth, "", "Delete", False) = False Then
                Return False
            End If

            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSPName, ParamSqlCoID, _
                                      ParamSqlYear, ParamSqlPeriod, ParamSqlBizCode)

            gf_DeleteRecord = True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_DeleteRecord = False
        End Try

    End Function

    ''' <summary>
    ''' Saves both amounts for the selected period and source. For each code it looks up any
    ''' existing row, then calls the update procedure with that key or the insert procedure without
    ''' one. The historical adjustment is written first and the forfeited amount second.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef sFinCode As String, _
                       ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                       ByRef cboBizSource As DrateTix.FMerge_LookUp, _
                       ByRef txtHistAdj As DrateTix.FMerge_NumberBox, _
                       ByRef txtForfeited As DrateTix.FMerge_NumberBox, _
                       ByRef sFormName As String) As Boolean

        Dim Dataset As DataSet
        Dim sSQL As String
        Dim ParamSqlCoID, ParamSqlYear, ParamSqlPeriod, ParamSqlBizID, ParamSqlAmount, _
            ParamSQLCode, ParamSqlBizLossCode As SqlParameter
        Dim sSPName As String, sFiscalMonth, sBizCode As String
        Dim sMode, sBizLossCode As String

        Try

            sMode = "" : Dataset = New DataSet
            sFiscalMonth = cboPeriod.Text("FiscalMonth")
            sBizCode = cboBizSource.Text("Fin_AR_BizSource_Code")

            ParamSqlCoID = New SqlParameter("@CompanyID", SqlDbType.Int)
            ParamSqlYear = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            ParamSqlPeriod = New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            ParamSqlBizID = New SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.Int)
            ParamSqlAmount = New SqlParameter("@Amount", SqlDbType.Decimal)
            ParamSQLCode = New SqlParameter("@Code", SqlDbType.NVarChar, 20)
            ParamSqlBizLossCode = New SqlParameter("@Fin_AR_BusinessLoss_Code", SqlDbType.Int)

            ' Empty means no existing row. The lookup below fills it with the key when a row is
            ' found.
            sBizLossCode = ""
            'Historical Adjustment
            sSQL = "SELECT Fin_AR_BusinessLoss_Code FROM Trx_AR_BusinessLoss WITH (NOLOCK) WHERE CompanyID = '" & gf_SqlValue(gCompanyID) & "' AND " & _
                   "FiscalYear = '" & gf_SqlValue(gCurrentYear) & "' AND " & _
                   "      CAST(FiscalMonth as int) = '" & gf_SqlValue(sFiscalMonth) & "' AND Fin_AR_BizSource_Code = '" & gf_SqlValue(sBizCode) & _
                   "' AND " & _
                   "      Code = 'BUSINESSLOSSESS'"
            Dataset = gf_ExecuteDataset(sSQL)

            With Dataset
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            sBizLossCode = .Rows(0)("Fin_AR_BusinessLoss_Code")
                        End If
                    End With
                End If
            End With

            ' Chooses insert or update for the historical adjustment. sMode keeps this choice for
            ' the single audit entry written below.
            If sBizLossCode = "" Then
                sSPName = "Finproc_Trx_AR_BusinessLossInsert"
                ParamSqlBizLossCode.Value = 0
                sMode = "Insert"
            Else
                sSPName = "Finproc_Trx_AR_BusinessLossUpdate"
                ParamSqlBizLossCode.Value = sBizLossCode
                sMode = "Update"
            End If

            ParamSqlCoID.Value = gCompanyID
            ParamSqlYear.Value = gCurrentYear
            ParamSqlPeriod.Value = sFiscalMonth
            ParamSqlBizID.Value = sBizCode
            ' The amount comes from the text of the box, not from the formatted total fields.
            ParamSqlAmount.Value = IsDBNumberNull(txtHistAdj.Text)
            ParamSQLCode.Value = "BUSINESSLOSSESS"

            ' One audit entry is written before either row is changed, using the mode of the
            ' historical adjustment row. A failed audit insert stops the save with nothing
            ' written.
            If gf_AuditTrialInsert(sFormName, "", "", "", "", "", cboBizSource.Text("Code"), cboBizSource.Text, "", "", gCurrentYear, ParamSqlPeriod.Value, "", sMode, False) = False Then
                Return False
            End If

            ' IIf passes the key parameter only for an update. For an insert it passes Nothing, so
            ' the 0 set above is not sent.
            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSPName, ParamSqlCoID, _
                                    ParamSqlYear, ParamSqlPeriod, ParamSqlBizID, ParamSqlAmount, _
                                    ParamSQLCode, IIf(sBizLossCode <> "", ParamSqlBizLossCode, Nothing))
            ' Cleared so the forfeited lookup starts empty. Without this, a missing forfeited row
            ' would keep the loss row's key and update that row instead of inserting. For example,
            ' if loss row 42 exists and no forfeited row does, row 42 would be overwritten.
            sBizLossCode = ""
            'Business Forfeited
            sSQL = "SELECT Fin_AR_BusinessLoss_Code FROM Trx_AR_BusinessLoss WITH (NOLOCK) WHERE CompanyID = '" & gf_SqlValue(gCompanyID) & "' AND " & _
                   "FiscalYear = '" & gf_SqlValue(gCurrentYear) & "' AND " & _
                   "      CAST(FiscalMonth as int) = '" & gf_SqlValue(sFiscalMonth) & "' AND Fin_AR_BizSource_Code = '" & gf_SqlValue(sBizCode) & _
                   "' AND " & _
                   "      Code = 'BUSSINESSFORFEITED'"
            Dataset = gf_ExecuteDataset(sSQL)

            With Dataset
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            sBizLossCode = .Rows(0)("Fin_AR_BusinessLoss_Code")
                        End If
                    End With
                End If
            End With

            If sBizLossCode = "" Then
                sSPName = "Finproc_Trx_AR_BusinessLossInsert"
                ParamSqlBizLossCode.Value = 0
            Else
                sSPName = "Finproc_Trx_AR_BusinessLossUpdate"
                ParamSqlBizLossCode.Value = sBizLossCode
            End If

            ' The same parameter objects are given the forfeited values. Only the amount and the
            ' code differ from the first write.
            ParamSqlCoID.Value = gCompanyID
            ParamSqlYear.Value = gCurrentYear
            ParamSqlPeriod.Value = sFiscalMonth
            ParamSqlBizID.Value = sBizCode
            ParamSqlAmount.Value = IsDBNumberNull(txtForfeited.Text)
            ParamSQLCode.Value = "BUSSINESSFORFEITED"

            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSPName, ParamSqlCoID, _
                                    ParamSqlYear, ParamSqlPeriod, ParamSqlBizID, ParamSqlAmount, _
                                    ParamSQLCode, IIf(sBizLossCode <> "", ParamSqlBizLossCode, Nothing))

            gf_SaveRecord = True

        Catch ex As Exception
            gf_SaveRecord = False
            gclsError.gf_ErrorHandler(ex, True)
            gf_SaveRecord = False
        End Try

    End Function

    ''' <summary>
    ''' Reads the year, month, source code and description of one loss row for the audit trail. The
    ''' ByRef arguments are left as passed when no row matches. Errors are rethrown so that
    ''' gf_DeleteRecord's handler reports them and returns False.
    ''' </summary>
    Private Function gf_RetrieveExistingCode(ByRef sFinCode As String, _
                                 ByRef sFiscalYear As String, ByRef sFiscalMonth As String, _
                                 ByRef sCode As String, ByRef sDescription As String) As Boolean

        Dim Dataset As DataSet
        Dim sSQL As String

        Try
            Dataset = New Dataset

            ' The join to M_AR_BizSource supplies the source's Code and Description, which the
            ' audit trail records instead of the numeric source key.
            sSQL = "SELECT FiscalYear, FiscalMonth, B.Code, Description" & _
                  " FROM Trx_AR_BusinessLoss A WITH (NOLOCK)" & _
                   " INNER JOIN M_AR_BizSource B WITH (NOLOCK) ON" & _
                   "      A.Fin_AR_BizSource_Code = B.Fin_AR_BizSource_Code" & _
                   " WHERE A.CompanyID = '" & gf_SqlValue(gCompanyID) & "'" & _
                   " AND Fin_AR_BusinessLoss_Code = '" & gf_SqlValue(sFinCode) & "'"
            Dataset = gf_ExecuteDataset(sSQL)

            With Dataset
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            sFiscalYear = .Rows(0)("FiscalYear")
                            sFiscalMonth = .Rows(0)("FiscalMonth")
                            sCode = .Rows(0)("Code")
                            sDescription = .Rows(0)("Description")
                        End If
                    End With
                End If
            End With


        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Loads one saved record into the form by its key, selecting the matching period and business
    ''' source entries in the lookups. If the key matches no row, the lookups are left unchanged and
    ''' the result is still True.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, _
                       ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                       ByRef cboBizSource As DrateTix.FMerge_LookUp) As Boolean

        Dim Dataset As DataSet
        Dim sSQL As String
        Try

            Dataset = New DataSet

            sSQL = "SELECT FiscalMonth, Fin_AR_BizSource_Code FROM " & _
               "Trx_AR_BusinessLoss WITH (NOLOCK) WHERE Fin_AR_BusinessLoss_Code = '" & gf_SqlValue(sFinCode) & "'"

            Dataset = gf_ExecuteDataset(sSQL)

            With Dataset
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            cboPeriod.ReturnID(IsDBStrNull(.Rows(0)("FiscalMonth")), _
                                                "FiscalMonth")
                            cboBizSource.ReturnID(IsDBStrNull(.Rows(0)("Fin_AR_BizSource_Code")), _
                                                    "Fin_AR_BizSource_Code")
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
    ''' Finds the key of the BUSINESSLOSSESS row for the given period and source in the current
    ''' company and year. The key is returned through sFinCode.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, _
                       ByRef sFiscalMonth As String, _
                       ByRef cboBizSource As DrateTix.FMerge_LookUp) As Boolean

        Dim Dataset As DataSet
        Dim sSQL As String
        Try

            gf_RetrieveRecord = True

            Dataset = New DataSet
            ' Cleared first so that an empty sFinCode after the call means no row exists.
            ' gf_Validate and gf_DeleteRecord read an empty key the same way.
            sFinCode = ""
            sSQL = "SELECT Fin_AR_BusinessLoss_Code FROM Trx_AR_BusinessLoss WITH (NOLOCK) " & _
                   "WHERE CompanyID = '" & gf_SqlValue(gCompanyID) & "' AND " & _
                   "FiscalYear = '" & gf_SqlValue(gCurrentYear) & "' AND " & _
                   "      FiscalMonth = '" & gf_SqlValue(sFiscalMonth) & "' AND Fin_AR_BizSource_Code = '" & gf_SqlValue(cboBizSource.Text("Fin_AR_BizSource_Code")) & _
                   "' AND " & _
                   "      Code = 'BUSINESSLOSSESS'"
            Dataset = gf_ExecuteDataset(sSQL)

            With Dataset
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            sFinCode = .Rows(0)("Fin_AR_BusinessLoss_Code")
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
    ''' Checks whether the user's group may save or delete on this screen, depending on blnIsSave.
    ''' Any exception is treated as not allowed.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean

        Try

            gf_ValidateUserSecurities = True

            If blnIsSave Then
                gf_ValidateUserSecurities = gf_ValidateAllowSaveForm("MultiBizLoss", UserGroupId)
            Else
                gf_ValidateUserSecurities = gf_ValidateAllowDeleteForm("MultiBizLoss", UserGroupId)
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False
        End Try
    End Function
#End Region

End Class
