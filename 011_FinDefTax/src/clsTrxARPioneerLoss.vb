' Keeps pioneer-loss records in Trx_AR_PioneerLoss, one per company, fiscal year, period and
' business source, for a form that passes its own controls in ByRef so results are written
' straight into them. Setup binds a summary grid of the current year's records and fills the
' period and business-source lookups. A record code string drives retrieve, save and delete, and
' an empty code means a new record. Validation runs profile, period, business source, duplicate
' and sign checks in turn. Save and delete each write an audit-trail row first, then call a stored
' procedure, while brought-forward figures come back through a computation procedure's output
' parameters.
Imports System.Data.SqlClient
Imports System.Data
Imports DrateTix
Imports FinDefTax.clsConnection
Imports FinDefTax.clsExtended
Imports FinDefTax.clsARExtended

''' <summary>
''' Overloads take form controls ByRef and read or write them directly, so most results reach the
''' caller through those controls rather than through return values.
''' </summary>
Public Class clsTrxARPioneerLoss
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

    Public Overloads Function gf_IntializeForm(ByRef dgvSummary As FMerge_DataGridView_Ext, ByRef txtYear As DrateTix.FMerge_TextBox, _
        ByRef cboPeriod As DrateTix.FMerge_LookUp, ByRef lblPeriod As System.Windows.Forms.Label, ByRef cboBizSource As DrateTix.FMerge_LookUp) As Boolean
        Try
            Dim dsGrid As DataSet
            Dim sSql As String

            '*** Initialize Business Source Listing
            sSql = "SELECT Fin_AR_PioneerLoss_Code, B.Code, B.Description, FiscalMonth " & _
                  "FROM Trx_AR_PioneerLoss A WITH (NOLOCK) INNER JOIN M_AR_BizSource B WITH (NOLOCK) ON " & _
                  "     A.Fin_AR_BizSource_Code = B.Fin_AR_BizSource_Code " & _
                  "WHERE A.CompanyID = '" & Replace(gCompanyID, "'", "''") & "' AND FiscalYear = '" & Replace(gCurrentYear, "'", "''") & "' AND " & _
                  "      CAST(FiscalMonth AS INT) <> '99' ORDER BY CAST(A.FiscalMonth AS INT)"
            ' Period 99 rows are left out, and the period is cast to int for sorting, so periods
            ' come in numeric order (2 before 10) rather than text order, which would put '10'
            ' before '2'.
            dsGrid = gf_ExecuteDataset(sSql)

            With dgvSummary.dgvData
                ' The lines below address grid columns by the names in the SELECT list, so those
                ' names must stay in step with the query.
                .DataSource = dsGrid.Tables(0)
                .Refresh()

                ' The record code stays in the bound data even though its column is hidden.
                .Columns("Fin_AR_PioneerLoss_Code").Visible = False

                .Columns("Code").HeaderText = "Business Source Code"
                .Columns("Code").Width = 120

                .Columns("Description").HeaderText = "Business Source Description"
                .Columns("Description").Width = 220

                .Columns("FiscalMonth").HeaderText = "Period"
                .Columns("FiscalMonth").Width = 85

            End With

            '*** Business Source ***
            gs_ARTranxInitializePeriod(txtYear, cboPeriod, lblPeriod)
            ' The lookups are filled only after the grid is bound, so an exception from the grid
            ' query skips them and goes to the Catch.
            gs_ARTranxInitializeBiz(cboBizSource, True, True)
        Catch ex As Exception
            ' Exceptions are reported, not rethrown, so the caller goes on with whatever controls
            ' were already filled.
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Fills the detail boxes for one business source and period: stored amounts come from a direct
    ''' query, and the computed and brought-forward amounts come from the computation procedure.
    ''' </summary>
    Public Sub gs_RetrieveRecordIncludeBalBF(ByRef cboBizSource As DrateTix.FMerge_LookUp, ByRef sFiscalMonth As String, _
                                     ByRef txtHistoricalAdjustment As DrateTix.FMerge_NumberBox, ByRef txtBalanceBF As DrateTix.FMerge_NumberBox, _
                                     ByRef txtAdjustedLoss As DrateTix.FMerge_NumberBox, ByRef txtOffsetPioneer As DrateTix.FMerge_NumberBox, _
                                     ByRef txtPioneerForfeitedBF As DrateTix.FMerge_NumberBox, ByRef txtPioneerForfeited As DrateTix.FMerge_NumberBox)
        Try
            Dim dsGrid As New DataSet

            Dim spParam_BizSource, spParam_AdjustedLoss, spParam_OffSetPioneer As SqlParameter
            Dim spParam_PioneerBF, spParam_BalanceBF, spparam_Comp, spParam_Year, spParam_Month As SqlParameter
            Dim spName, sBusinessSource As String
            Dim sSql As String

            spName = "Finproc_Trx_AR_PioneerLoss_Computation"
            ' The business source key from the lookup feeds both the query and the procedure's Int
            ' parameter.
            sBusinessSource = cboBizSource.Text("Fin_AR_BizSource_Code")

            sSql = "SELECT ISNULL(HistoricalAdjustment,0) AS HistoricalAdjustment, ISNULL(Forfeited,0) AS Forfeited " & _
                   "FROM Trx_AR_PioneerLoss WITH (NOLOCK) WHERE CAST(FiscalMonth as int) = '" & Replace(sFiscalMonth, "'", "''") & "' AND FiscalYear = '" & Replace(gCurrentYear, "'", "''") & "' AND " & _
                   "      CompanyID='" & Replace(gCompanyID, "'", "''") & "' AND Fin_AR_BizSource_Code = '" & Replace(sBusinessSource, "'", "''") & "'"
            ' Because FiscalMonth is cast to int here, a passed month of '3' also matches a stored
            ' '03'.
            dsGrid = gf_ExecuteDataset(sSql)

            With dsGrid
                If (.Tables.Count > 0) Then
                    With .Tables(0)
                        If (.Rows.Count > 0) Then
                            ' When no row matches, these two boxes keep their previous text and
                            ' are not cleared.
                            txtHistoricalAdjustment.Text = FormatNumber(IsDBNumberNull(.Rows(0).Item("HistoricalAdjustment")), False)
                            txtPioneerForfeited.Text = FormatNumber(IsDBNumberNull(.Rows(0).Item("Forfeited")), False)
                        End If
                    End With
                End If
            End With

            ' The company, year and period go in as NVarChar(20) and the business source as Int,
            ' so a non-numeric key fails when the procedure runs and lands in the Catch.
            spparam_Comp = New SqlParameter("@sCompanyID", SqlDbType.NVarChar, 20)
            spParam_Year = New SqlParameter("@sYear", SqlDbType.NVarChar, 20)
            spParam_Month = New SqlParameter("@sPeriod", SqlDbType.NVarChar, 20)
            spParam_BizSource = New SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.Int)
            spParam_AdjustedLoss = New SqlParameter("@nAdjustedLoss", SqlDbType.Float)
            spParam_OffSetPioneer = New SqlParameter("@nOffSetAgainstPioneerIncome", SqlDbType.Float)
            spParam_PioneerBF = New SqlParameter("@nPioneerLossForFeitedBF", SqlDbType.Float)
            spParam_BalanceBF = New SqlParameter("@nBalanceBF", SqlDbType.Float)

            spparam_Comp.Value = gCompanyID
            spParam_Year.Value = gCurrentYear
            spParam_Month.Value = sFiscalMonth
            spParam_BizSource.Value = sBusinessSource

            ' The four output parameters get their values only when the procedure executes, so
            ' they are read after the call.
            spParam_AdjustedLoss.Direction = ParameterDirection.Output
            spParam_OffSetPioneer.Direction = ParameterDirection.Output
            spParam_PioneerBF.Direction = ParameterDirection.Output
            spParam_BalanceBF.Direction = ParameterDirection.Output

            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, spName, spparam_Comp, spParam_Year, spParam_Month, _
                    spParam_BizSource, spParam_AdjustedLoss, spParam_OffSetPioneer, spParam_PioneerBF, spParam_BalanceBF)

            ' FormatNumber's second argument is the number of decimal places, and False converts
            ' to 0, so 1234.56 shows as "1,235". A DBNull output makes FormatNumber throw, which
            ' goes to the Catch.
            txtAdjustedLoss.Text = FormatNumber(spParam_AdjustedLoss.Value, False)
            txtOffsetPioneer.Text = FormatNumber(spParam_OffSetPioneer.Value, False)
            txtPioneerForfeitedBF.Text = FormatNumber(spParam_PioneerBF.Value, False)
            txtBalanceBF.Text = FormatNumber(spParam_BalanceBF.Value, False)

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True unless a check fails, stopping at the first failure and marking the offending
    ''' control. The order is AR profile, period, business source, duplicate, then the sign of the
    ''' forfeited amount.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef ErrorProvider As System.Windows.Forms.ErrorProvider, ByRef sFinCode As String, _
                ByRef cboPeriod As DrateTix.FMerge_LookUp, ByRef cboBizSource As DrateTix.FMerge_LookUp, _
                ByRef txtPioneerForfeited As DrateTix.FMerge_NumberBox) As Boolean
        Try
            Dim dsGrid As New DataSet
            Dim sSql As String

            gf_Validate = True

            ErrorProvider.Clear()

            '*** Check For Setup ***

            If gf_DetermineIsARProfileExists() = False Then
                ' A missing AR profile is shown in a message box rather than on a control, and no
                ' later check runs.
                gclsError.gf_ErrorHandler("NoARProfile", MessageBoxButtons.OK, MessageBoxIcon.Hand, True)
                gf_Validate = False
                Exit Function
            End If

            '*** Validate Mandatory Entry ***

            If gTransactionYearType <> "YEAR" Then
                ' The period is required only when transactions are kept by period. With a year
                ' type of "YEAR" it may be blank.
                If cboPeriod.Text.Trim = "" Then
                    ErrorProvider.SetError(cboPeriod, resourcesError.GetString("InvARPeriod"))
                    gf_Validate = False : Exit Function
                End If
            End If

            ' The helper sets its own control error, so only the result is handled here.
            If gf_ARTranxValidatedBiz(ErrorProvider, cboBizSource) = False Then
                gf_Validate = False : Exit Function
            End If

            '*** Validate Against Duplicate Record ***
            sSql = "SELECT * " & _
                   "FROM Trx_AR_PioneerLoss WITH (NOLOCK) " & _
                   "WHERE CompanyID = '" & Replace(gCompanyID, "'", "''") & "' AND FiscalYear = '" & Replace(gCurrentYear, "'", "''") & "' AND " & _
                   "      FiscalMonth = '" & Replace(cboPeriod.Text("FiscalMonth"), "'", "''") & "' AND " & _
                   "      Fin_AR_BizSource_Code = '" & Replace(cboBizSource.Text("Fin_AR_BizSource_Code"), "'", "''") & "'"
            ' When editing, the record's own code is excluded so it does not count as its own
            ' duplicate. A new record (empty code) clashes with any matching row. In this query
            ' FiscalMonth is compared as text, so the lookup value must match the stored form
            ' exactly.
            If sFinCode <> "" Then
                sSql = sSql & " AND Fin_AR_PioneerLoss_Code <> '" & Replace(sFinCode, "'", "''") & "'"
            End If
            dsGrid = gf_ExecuteDataset(sSql)

            With dsGrid
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' The period is flagged only when periods are in use, while the
                            ' business source is always flagged.
                            If gTransactionYearType <> "YEAR" Then
                                ErrorProvider.SetError(cboPeriod, resourcesError.GetString("InvalidDuplicateRecords"))
                            End If
                            ErrorProvider.SetError(cboBizSource, resourcesError.GetString("InvalidDuplicateRecords"))

                            gf_Validate = False : Exit Function
                        End If
                    End With
                End If
            End With

            ' Any forfeited amount above zero is rejected: -500 and 0 pass, 500 fails.
            If IsDBNumberNull(txtPioneerForfeited.Text) > 0 Then
                ErrorProvider.SetError(txtPioneerForfeited, resourcesError.GetString("InvPositiveAmt"))
                gf_Validate = False : Exit Function
            End If


        Catch ex As Exception
            ' An unexpected error counts as failed validation, so the caller sees False.
            gclsError.gf_ErrorHandler(ex, False)
            gf_Validate = False
        End Try
    End Function

    ''' <summary>
    ''' An empty code returns False, the default Function result, without touching the database.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef sFinCode As String, ByRef sFormName As String) As Boolean
        Try
            Dim spParam_Code As SqlParameter
            Dim spName As String
            Dim sYear As String = "", sMonth As String = "", sBusinessSource As String = "", sCode As String = ""

            If sFinCode = "" Then
                Exit Function
            End If

            '*** Store into Stored Procedure ***
            spName = "Finproc_Trx_AR_PioneerLossDelete"

            '*** Prepare Parameters Command ***
            spParam_Code = New SqlParameter("@Fin_AR_PioneerLoss_Code", SqlDbType.Int)

            ' The string code is converted to the Int parameter when the procedure executes.
            spParam_Code.Value = sFinCode

            '*** Field Value Recording Before Updated ***
            If gf_RetrieveExistingCode(sFinCode, sYear, sMonth, sBusinessSource, sCode) = False Then
                gf_DeleteRecord = False : Exit Function
            End If

            '*** Insert Audit Trial ***
            If gf_AuditTrialInsert(sFormName, "", "", "", "", "", sBusinessSource, sCode, "", "", _
                                    sYear, sMonth, "", "Delete", False) = False Then
                gf_DeleteRecord = False : Exit Function
            End If

            '*** Execute Storing Procedure ***
            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, spName, spParam_Code)
            ' Reached only if the procedure call did not throw.
            gf_DeleteRecord = True
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_DeleteRecord = False
        End Try
    End Function

    ''' <summary>
    ''' An empty sFinCode inserts through Finproc_Trx_AR_PioneerLossInsert with an output
    ''' return-code parameter. Any other value, for example "42", updates through
    ''' Finproc_Trx_AR_PioneerLossUpdate keyed on that code.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef sFinCode As String, ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                    ByRef cboBizSource As DrateTix.FMerge_LookUp, ByRef txtHistoricalAdjustment As DrateTix.FMerge_NumberBox, _
                    ByRef txtPioneerForfeited As DrateTix.FMerge_NumberBox, ByRef sFormName As String) As Boolean
        Try
            Dim spParam_Comp, spParam_Year, spParam_Month, spParam_BizSource, spSalesParam_Code As SqlParameter
            Dim spparam_HisAdjust, spParam_Forfeited As SqlParameter
            Dim sMode As String = "", spName As String

            '*** Prepare Parameters Command ***
            spParam_Comp = New SqlParameter("@CompanyID", SqlDbType.Int)
            spParam_Year = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            spParam_Month = New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            spParam_BizSource = New SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.Int)
            spparam_HisAdjust = New SqlParameter("@HistoricalAdjustment", SqlDbType.Decimal)
            spParam_Forfeited = New SqlParameter("@Forfeited", SqlDbType.Decimal)
            spSalesParam_Code = New SqlParameter("@Fin_AR_Trx_ReturnCode", SqlDbType.Int)

            '*** Store into Stored Procedure ***
            If sFinCode = "" Then
                spName = "Finproc_Trx_AR_PioneerLossInsert"

                spSalesParam_Code.Direction = ParameterDirection.Output
                spSalesParam_Code.Value = ""

                spSalesParam_Code.Value = 0
                sMode = "Insert"
            Else
                spName = "Finproc_Trx_AR_PioneerLossUpdate"

                ' In update mode the variable is replaced by a parameter named for the record
                ' code, so the same last argument slot serves both procedures.
                spSalesParam_Code = New SqlParameter("@Fin_AR_PioneerLoss_Code", SqlDbType.Int)

                spSalesParam_Code.Value = sFinCode
                sMode = "Update"
            End If

            spParam_Comp.Value = gCompanyID
            spParam_Year.Value = gCurrentYear
            spParam_Month.Value = cboPeriod.Text("FiscalMonth")
            spParam_BizSource.Value = cboBizSource.Text("Fin_AR_BizSource_Code")
            ' Both amounts pass through IsDBNumberNull before going into Decimal parameters.
            spparam_HisAdjust.Value = IsDBNumberNull(txtHistoricalAdjustment.Text)
            spParam_Forfeited.Value = IsDBNumberNull(txtPioneerForfeited.Text)

            '*** Insert Audit Trial ***
            If gf_AuditTrialInsert(sFormName, "", "", "", "", "", cboBizSource.Text("Code"), cboBizSource.Text, "", "", _
                                    gCurrentYear, spParam_Month.Value, "", sMode, False) = False Then
                gf_SaveRecord = False : Exit Function
            End If

            '*** Execute Storing Procedure ***
            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, spName, _
                                    spParam_Comp, spParam_Year, spParam_Month, spParam_BizSource, _
                                    spparam_HisAdjust, spParam_Forfeited, spSalesParam_Code)
            gf_SaveRecord = True
        Catch ex As Exception
            gf_SaveRecord = False
            gclsError.gf_ErrorHandler(ex, True)
            gf_SaveRecord = False
        End Try
    End Function

    ''' <summary>
    ''' Fetches the year, month, business source code and description of one record within the
    ''' current company. It returns True even when no row matches, leaving the ByRef strings
    ''' unchanged.
    ''' </summary>
    Private Function gf_RetrieveExistingCode(ByRef sFinCode As String, ByRef sFiscalYear As String, _
                                        ByRef sFiscalMonth As String, ByRef sCode As String, _
                                        ByRef sDescription As String) As Boolean
        Try
            Dim dsGrid As New DataSet
            Dim sSql As String

            sSql = "SELECT FiscalYear, FiscalMonth, Code, Description " & _
                   "FROM Trx_AR_PioneerLoss A WITH (NOLOCK) INNER JOIN M_AR_BizSource B WITH (NOLOCK) ON " & _
                   "     A.Fin_AR_BizSource_Code = B.Fin_AR_BizSource_Code " & _
                   "WHERE A.CompanyID = '" & Replace(gCompanyID, "'", "''") & "' AND Fin_AR_PioneerLoss_Code = '" & Replace(sFinCode, "'", "''") & "'"
            dsGrid = gf_ExecuteDataset(sSql)

            With dsGrid
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' A DBNull in any of these columns cannot convert to String, so it
                            ' throws and the function returns False through the Catch.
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

    ''' <summary>
    ''' Moves the period and business-source lookups to the stored values via ReturnID. The lookup
    ''' uses only the record code, not the company. If no row is found it returns True and the
    ''' lookups are left as they were.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                        ByRef cboBizSource As DrateTix.FMerge_LookUp) As Boolean

        Try
            Dim dsGrid As New DataSet
            Dim sSql As String

            sSql = "SELECT FiscalMonth, Fin_AR_BizSource_Code " & _
                    "FROM Trx_AR_PioneerLoss WITH (NOLOCK) WHERE Fin_AR_PioneerLoss_Code = '" & Replace(sFinCode, "'", "''") & "'"
            dsGrid = gf_ExecuteDataset(sSql)

            With dsGrid
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            cboPeriod.ReturnID(IsDBStrNull(.Rows(0).Item("FiscalMonth")), "FiscalMonth")
                            cboBizSource.ReturnID(IsDBStrNull(.Rows(0).Item("Fin_AR_BizSource_Code")), "Fin_AR_BizSource_Code")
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

    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, ByRef sFiscalMonth As String, ByRef cboBizSource As DrateTix.FMerge_LookUp) As Boolean
        Try
            Dim dsGrid As DataSet
            Dim sSql As String

            gf_RetrieveRecord = True

            'Get pioneerloss fincode
            dsGrid = New DataSet
            ' sFinCode is cleared first, so no match leaves it empty, which gf_SaveRecord then
            ' treats as an insert.
            sFinCode = ""

            sSql = "SELECT Fin_AR_PioneerLoss_Code " & _
                   "FROM Trx_AR_PioneerLoss WITH (NOLOCK) WHERE CompanyID = '" & Replace(gCompanyID, "'", "''") & "' AND FiscalYear = '" & Replace(gCurrentYear, "'", "''") & "' AND " & _
                   "      FiscalMonth = '" & Replace(sFiscalMonth, "'", "''") & "' AND " & _
                   "Fin_AR_BizSource_Code = '" & Replace(cboBizSource.Text("Fin_AR_BizSource_Code"), "'", "''") & "'"
            dsGrid = gf_ExecuteDataset(sSql)

            With dsGrid
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        ' Only the first matching row's code is taken.
                        If .Rows.Count > 0 Then sFinCode = .Rows(0).Item("Fin_AR_PioneerLoss_Code")
                    End With
                End If
            End With

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_RetrieveRecord = False
        End Try
    End Function
    ''' <summary>
    ''' True checks save permission and False checks delete permission, both against the
    ''' "MultiBizLoss" form key for the current user group. Any exception denies the action by
    ''' returning False.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(Optional ByRef blnIsSave As Boolean = True) As Boolean
        Try
            gf_ValidateUserSecurities = True

            If blnIsSave = True Then
                gf_ValidateUserSecurities = gf_ValidateAllowSaveForm("MultiBizLoss", UserGroupId)
            ElseIf blnIsSave = False Then
                gf_ValidateUserSecurities = gf_ValidateAllowDeleteForm("MultiBizLoss", UserGroupId)
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False
        End Try
    End Function

End Class
