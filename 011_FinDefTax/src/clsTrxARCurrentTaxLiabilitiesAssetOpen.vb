' Maintains opening amounts for current tax liabilities and assets, stored in
' Trx_AR_CurrentTax_LiabilitiesAsset_Open and keyed by company, fiscal year, period and business
' source. The class fills a summary grid and loads one period's stored amount along with five
' figures from a computation procedure. It checks a record before it is saved and inserts, updates
' or deletes rows through stored procedures, writing an audit entry first. The record code
' sFinCode links the methods: one gf_RetrieveRecord overload finds it for a period and business
' source, an empty value makes gf_SaveRecord insert instead of update, and gf_Validate excludes it
' from the duplicate check. The globals gCompanyID and gCurrentYear scope most of the queries.
Imports System.Data.SqlClient
Imports DrateTix
Imports FMergeUtilities_Ver3
Imports LanleTor

''' <summary>
''' The Overloads members below take the form's controls by reference and read from or write to them
''' directly. The records they act on are identified by the string sFinCode.
''' </summary>
Public Class clsTrxARCurrentTaxLiabilitiesAssetOpen

    Inherits clsData
#Region "Interface Implementation"

#Region " Overrides "
    Public Overrides Function gf_SaveRecord() As Boolean

    End Function

    Public Overrides Function gf_DeleteRecord() As Boolean

    End Function

    Public Overrides Function gf_Validate() As Boolean

    End Function

    Public Overrides Function gf_RetrieveRecord() As DataSet

    End Function

    Public Overrides Function gf_IntializeForm() As Boolean

    End Function
#End Region

#End Region

#Region " csl_UnRead Routine "
    ''' <summary>
    ''' Binds the summary grid to every record for the current company and year, joined to
    ''' M_AR_BizSource for the business source code and description. It then sets up the period and
    ''' business source lookups.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef dgvSummary As FMerge_DataGridView_Ext, ByRef txtYear As FMerge_TextBox, _
                                     ByRef cboPeriod As FMerge_LookUp, ByRef lblPeriod As Label, ByRef cboBizSource As FMerge_LookUp _
                                    ) As Boolean
        Try
            Dim sSql As String

            Dim dtsData As DataSet


            ' FiscalMonth is cast to int so it sorts by number: stored months "1", "10", "2" come
            ' out as 1, 2, 10. Rows whose month is 99 are left out of the grid.
            sSql = "SELECT Fin_AR_CurrentTax_LiabilitiesAsset_Open_Code, B.Code, B.Description, " & _
                   "FiscalMonth " & _
                   "FROM Trx_AR_CurrentTax_LiabilitiesAsset_Open A WITH (NOLOCK) " & _
                      "INNER JOIN M_AR_BizSource B WITH (NOLOCK) ON " & _
                         "     A.Fin_AR_BizSource_Code = B.Fin_AR_BizSource_Code " & _
                   "WHERE A.CompanyID = '" & gf_SqlText(gCompanyID) & "' AND CAST(FiscalMonth as int)<> '99' AND " & _
                         "      FiscalYear = '" & gf_SqlText(gCurrentYear) & "' " & _
                   "ORDER BY CAST(A.FiscalMonth as int)"
            dtsData = gf_ExecuteDataset(sSql)

            With dgvSummary.dgvData
                .DataSource = dtsData.Tables(0)
                .Refresh()

                ' The record code stays in the bound table but is hidden from the user. Only the
                ' other three columns are given captions and widths.
                .Columns("Fin_AR_CurrentTax_LiabilitiesAsset_Open_Code").Visible = False

                .Columns("Code").HeaderText = "Business Source Code"
                .Columns("Code").Width = 120

                .Columns("Description").HeaderText = "Business Source Description"
                .Columns("Description").Width = 220

                .Columns("FiscalMonth").HeaderText = "Period"
                .Columns("FiscalMonth").Width = 85
            End With

            ' These two helpers run after the grid is bound, so the lookups are filled whether or
            ' not the query returned rows.
            gs_ARTranxInitializePeriod(txtYear, cboPeriod, lblPeriod)
            gs_ARTranxInitializeBiz(cboBizSource, True, False)
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function
#End Region

#Region " gf_RetrieveRecord "

    ''' <summary>
    ''' Fills six number boxes for one period and business source. txtHistAdj gets the Amount stored
    ''' in this table. The other five boxes get output values from the computation procedure, which
    ''' is called whether or not a stored row exists.
    ''' </summary>
    Public Sub gs_RetrieveRecordIncludeBalBF(ByRef cboBizSource As FMerge_LookUp, ByRef sFiscalMonth As String, _
                                             ByRef txtHistAdj As FMerge_NumberBox, ByRef txtBF As FMerge_NumberBox, _
                                             ByRef txtCurrentYrProvision As FMerge_NumberBox, _
                                             ByRef txtUnderProvision As FMerge_NumberBox, _
                                             ByRef txtTaxDeducted As FMerge_NumberBox, _
                                             ByRef txtPaymentRecovery As FMerge_NumberBox)

        Try
            Dim sSql, sSPName As String
            Dim dtsData As DataSet
            Dim parYear As SqlParameter
            Dim parCoyID As SqlParameter
            Dim parPeriod As SqlParameter
            Dim parBusSource As SqlParameter
            Dim parCurrentProvision As SqlParameter
            Dim parTaxAtSource As SqlParameter
            Dim parPaymentRecovery As SqlParameter
            Dim parUnderOver As SqlParameter
            Dim parBalBF As SqlParameter

            dtsData = New DataSet
            ' The month is matched as an integer, so a stored FiscalMonth of "03" matches an
            ' sFiscalMonth of "3".
            sSql = "SELECT *" & _
             " FROM Trx_AR_CurrentTax_LiabilitiesAsset_Open WITH (NOLOCK)" & _
             " WHERE CompanyID ='" & gf_SqlText(gCompanyID) & "'" & _
                   " AND FiscalYear ='" & gf_SqlText(gCurrentYear) & "'" & _
                   " AND       CAST(FiscalMonth as int)" & _
                         " = '" & gf_SqlText(sFiscalMonth) & "'" & _
                   " AND       Fin_AR_BizSource_Code" & _
                         " = '" & gf_SqlText(cboBizSource.Text("Fin_AR_BizSource_Code")) & "'"

            dtsData = gf_ExecuteDataset(sSql)

            With dtsData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' Only the first matching row is read. When no row matches, the box
                            ' shows 0 without the FormatNumber formatting used in this branch.
                            txtHistAdj.Text = clsExtended.FormatNumber(IsDBNumberNull(.Rows(0).Item("Amount")), False)
                        Else
                            txtHistAdj.Text = 0
                        End If

                    End With
                End If
            End With

            ' Year, company, period and business source are inputs. The five decimal parameters
            ' (precision 22, scale 7) must be marked Output before the call, or their Value would
            ' not be filled for the reads that follow.
            sSPName = "Finproc_Trx_AR_CurrentTax_LiabilitiesAsset_Open_Computation"
            parYear = New SqlParameter("@sYear", SqlDbType.NVarChar, 20)
            parCoyID = New SqlParameter("@sCompanyID", SqlDbType.NVarChar, 20)
            parPeriod = New SqlParameter("@sPeriod", SqlDbType.NVarChar, 20)
            parBusSource = New SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.Int)
            parCurrentProvision = New SqlParameter("@nCurrentProvision", SqlDbType.Decimal) With {.Precision = 22, .Scale = 7}
            parTaxAtSource = New SqlParameter("@nTaxAtSource", SqlDbType.Decimal) With {.Precision = 22, .Scale = 7}
            parPaymentRecovery = New SqlParameter("@nPaymentRecovery", SqlDbType.Decimal) With {.Precision = 22, .Scale = 7}
            parUnderOver = New SqlParameter("@nUnderOver", SqlDbType.Decimal) With {.Precision = 22, .Scale = 7}
            parBalBF = New SqlParameter("@nBalanceBF", SqlDbType.Decimal) With {.Precision = 22, .Scale = 7}

            parYear.Value = gCurrentYear
            parCoyID.Value = gCompanyID
            parPeriod.Value = sFiscalMonth
            ' The lookup's business source text goes into an Int-typed parameter, so it must
            ' convert to an integer when the command runs.
            parBusSource.Value = cboBizSource.Text("Fin_AR_BizSource_Code")
            parCurrentProvision.Direction = ParameterDirection.Output
            parTaxAtSource.Direction = ParameterDirection.Output
            parPaymentRecovery.Direction = ParameterDirection.Output
            parUnderOver.Direction = ParameterDirection.Output
            parBalBF.Direction = ParameterDirection.Output

            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSPName, _
                                      parYear, parCoyID, parPeriod, parBusSource, _
                                      parCurrentProvision, parTaxAtSource, parPaymentRecovery, _
                                      parUnderOver, parBalBF)

            ' The parameter names and box names do not line up one to one: parUnderOver feeds
            ' txtUnderProvision and parTaxAtSource feeds txtTaxDeducted.
            txtBF.Text = clsExtended.FormatNumber(IsDBNumberNull(parBalBF.Value), False)
            txtCurrentYrProvision.Text = clsExtended.FormatNumber(IsDBNumberNull(parCurrentProvision.Value), False)
            txtUnderProvision.Text = clsExtended.FormatNumber(IsDBNumberNull(parUnderOver.Value), False)
            txtTaxDeducted.Text = clsExtended.FormatNumber(IsDBNumberNull(parTaxAtSource.Value), False)
            txtPaymentRecovery.Text = clsExtended.FormatNumber(IsDBNumberNull(parPaymentRecovery.Value), False)
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

#End Region

#Region " gf_Validate "

    ''' <summary>
    ''' Runs the checks in a fixed order and stops at the first failure: AR profile, then period,
    ''' then business source, then uniqueness. It returns True only when all four pass.
    ''' ErrorProvider is cleared first so that marks from an earlier attempt do not linger.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef ErrorProvider As ErrorProvider, ByRef sFinCode As String, _
                                ByRef cboPeriod As FMerge_LookUp, ByRef cboBizSource As FMerge_LookUp) As Boolean

        Try
            Dim sSql As String
            Dim dtsData As DataSet

            gf_Validate = True

            ErrorProvider.Clear()

            dtsData = New DataSet

            '1.  Must have AR profile
            If Not gf_DetermineIsARProfileExists() Then
                gclsError.gf_ErrorHandler("NoARProfile", MessageBoxButtons.OK, MessageBoxIcon.Stop, True)
                gf_Validate = False
                Exit Function
            End If

            '3.  perform a check if current is in maintenance of PERIOD transaction type. If yes then need to check Period
            If gTransactionYearType <> "YEAR" Then
                If cboPeriod.Text.Trim = "" Then
                    ErrorProvider.SetError(cboPeriod, clsError.resourcesError.GetString("InvARPeriod"))
                    gf_Validate = False
                    Exit Function
                End If
            End If

            ' The business source check is left to gf_ARTranxValidatedBiz, which is expected to
            ' set its own error mark.
            If Not gf_ARTranxValidatedBiz(ErrorProvider, cboBizSource) Then
                gf_Validate = False
                Exit Function

            End If

            ' A record is a duplicate when another row has the same company, year, period and
            ' business source. Here FiscalMonth is compared as text, not cast to int.
            sSql = "SELECT * FROM Trx_AR_CurrentTax_LiabilitiesAsset_Open WITH (NOLOCK) " & _
                    "WHERE CompanyID = '" & gf_SqlText(gCompanyID) & "' AND " & _
                    "FiscalYear = '" & gf_SqlText(gCurrentYear) & "' AND " & _
                    "      FiscalMonth = '" & gf_SqlText(cboPeriod.Text("FiscalMonth")) & "' AND " & _
                           "      Fin_AR_BizSource_Code = '" & gf_SqlText(cboBizSource.Text("Fin_AR_BizSource_Code")) & "' "
            ' When an existing record is being edited, its own row is excluded so it does not
            ' count as its own duplicate. With an empty sFinCode (a new record), any match fails
            ' the check.
            If sFinCode <> "" Then
                sSql = sSql & " AND Fin_AR_CurrentTax_LiabilitiesAsset_Open_Code <> '" & gf_SqlText(sFinCode) & "'"
            End If

            dtsData = gf_ExecuteDataset(sSql)

            With dtsData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' The period control is marked only in period mode, because in year
                            ' mode it is not part of what the user chose. The business source
                            ' control is always marked.
                            If gTransactionYearType <> "YEAR" Then
                                ErrorProvider.SetError(cboPeriod, clsError.resourcesError.GetString("InvalidDuplicateRecords"))
                            End If
                            ErrorProvider.SetError(cboBizSource, clsError.resourcesError.GetString("InvalidDuplicateRecords"))
                            gf_Validate = False
                            Exit Function
                        End If
                    End With
                End If 'If data exist
            End With 'With dtsData

        Catch ex As Exception
            ' Unlike the other handlers in this class, errors here are reported with False passed
            ' to the handler. The method still returns False.
            gclsError.gf_ErrorHandler(ex, False)
            gf_Validate = False
        End Try

    End Function
#End Region

#Region " gf_DeleteRecord "

    ''' <summary>
    ''' Returns False without doing anything when sFinCode is empty, since the function result is
    ''' never set on that path. It also returns False when the audit insert fails, leaving the row
    ''' in place.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef sFinCode As String, ByRef sFormName As String) As Boolean
        Dim sSPName As String

        Dim param1 As SqlParameter
        Dim strFiscalYear As String
        Dim strFiscalMonth As String
        Dim strCode As String
        Dim strDescription As String

        Try
            strFiscalYear = ""
            strFiscalMonth = ""
            strCode = ""
            strDescription = ""

            If sFinCode = "" Then Exit Function

            sSPName = "Finproc_Trx_AR_CurrentTax_LiabilitiesAsset_OpenDelete"

            param1 = New SqlParameter("@Fin_AR_CurrentTax_LiabilitiesAsset_Open_Code", SqlDbType.Int)
            param1.Value = sFinCode

            ' Reads the row's year, month, code and description before the delete, because the
            ' audit entry needs them and the row is gone afterwards. If no row is found, the four
            ' strings stay empty.
            gf_RetrieveExistingCode(sFinCode, strFiscalYear, strFiscalMonth, strCode, strDescription)

            ' The audit insert must succeed before the delete procedure runs. Its positional
            ' arguments carry the business source code and description, the fiscal year and month,
            ' and the action name "Delete".
            If gf_AuditTrialInsert(sFormName, "", "", "", "", "", strCode, strDescription, "", "", strFiscalYear, strFiscalMonth, "", "Delete", False) = False Then
                Exit Function
            End If

            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSPName, param1)

            gf_DeleteRecord = True
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_DeleteRecord = False
        End Try

    End Function

#End Region

#Region " gf_SaveRecord "
    ''' <summary>
    ''' An empty sFinCode selects the insert procedure and a filled one selects the update
    ''' procedure. In both cases param2 goes last in the argument list but holds a different
    ''' parameter. The audit entry is written before the save, and if it fails the method returns
    ''' False without saving.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef sFinCode As String, ByRef cboPeriod As FMerge_LookUp, _
                                  ByRef cboBizSource As FMerge_LookUp, ByRef txtAmount As FMerge_NumberBox, _
                                  ByRef sFormName As String) As Boolean
        Dim sSPName As String
        Dim strMode As String
        strMode = ""
        Dim param1 As SqlParameter
        Dim param2 As SqlParameter
        Dim param3 As SqlParameter
        Dim param4 As SqlParameter
        Dim param5 As SqlParameter
        Dim param6 As SqlParameter

        Try
            param1 = New SqlParameter("@CompanyID", SqlDbType.Int)
            param6 = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            param5 = New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            param4 = New SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.Int)
            param3 = New SqlParameter("@Amount", SqlDbType.Decimal)
            param2 = New SqlParameter("@Fin_AR_Trx_ReturnCode", SqlDbType.Int)

            If sFinCode = "" Then
                sSPName = "Finproc_Trx_AR_CurrentTax_LiabilitiesAsset_OpenInsert"
                ' For an insert, param2 is the output return code. Its Value is assigned twice, so
                ' it ends up as 0.
                param2.Direction = ParameterDirection.Output
                param2.Value = ""
                param2.Value = 0
                strMode = "Insert"
            Else
                sSPName = "Finproc_Trx_AR_CurrentTax_LiabilitiesAsset_OpenUpdate"
                ' For an update, param2 is replaced with a new object named for the record code.
                ' The return-code parameter built above is therefore never passed.
                param2 = New SqlParameter("@Fin_AR_CurrentTax_LiabilitiesAsset_Open_Code", SqlDbType.Int)
                param2.Value = sFinCode
                strMode = "Update"
            End If

            param1.Value = gCompanyID
            param6.Value = gCurrentYear
            param5.Value = cboPeriod.Text("FiscalMonth")
            param4.Value = cboBizSource.Text("Fin_AR_BizSource_Code")
            ' The amount text passes through IsDBNumberNull before it reaches the Decimal
            ' parameter.
            param3.Value = IsDBNumberNull(txtAmount.Text)

            ' The audit entry records the business source's Code column and its display text, the
            ' current year, the period taken from param5, and the mode string set above.
            If gf_AuditTrialInsert(sFormName, "", "", "", "", "", cboBizSource.Text("Code"), cboBizSource.Text, "", "", gCurrentYear, param5.Value, "", strMode, False) = False Then
                Exit Function
            End If

            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSPName, _
                                            param1, param6, param5, param4, param3, param2)

            gf_SaveRecord = True
        Catch ex As Exception
            gf_SaveRecord = False
            gclsError.gf_ErrorHandler(ex, True)
            gf_SaveRecord = False
        End Try

    End Function
#End Region

#Region " gf_RetrieveExistingCode "

    ''' <summary>
    ''' Copies the year, month, business source code and description of one record into the ByRef
    ''' strings. If no row matches, they keep whatever values the caller passed in. Errors are
    ''' rethrown, so gf_DeleteRecord's handler reports them and aborts the delete.
    ''' </summary>
    Private Function gf_RetrieveExistingCode(ByRef sFinCode As String, ByRef sFiscalYear As String, ByRef sFiscalMonth As String, ByRef sCode As String, ByRef sDescription As String) As Boolean
        Dim dtsData As DataSet
        Dim sSQL As String

        Try
            dtsData = New DataSet
            sSQL = "SELECT FiscalYear, FiscalMonth, Code, Description FROM Trx_AR_CurrentTax_LiabilitiesAsset_Open A WITH (NOLOCK) INNER JOIN M_AR_BizSource B WITH (NOLOCK) ON " & _
                   "     A.Fin_AR_BizSource_Code = B.Fin_AR_BizSource_Code WHERE A.CompanyID = '" & gf_SqlText(gCompanyID) & "' AND Fin_AR_CurrentTax_LiabilitiesAsset_Open_Code = '" & gf_SqlText(sFinCode) & "'"

            dtsData = gf_ExecuteDataset(sSQL)

            With dtsData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' The columns are assigned directly, without IsDBStrNull, so a DBNull
                            ' value raises a cast error, which the Catch block rethrows.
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

#Region " gf_RetrieveRecord "
    ''' <summary>
    ''' Loads a record's period and business source into the two lookups through ReturnID, selecting
    ''' it only by code, not by company or year. It returns True even when no row matches, and then
    ''' the lookups are left unchanged.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, ByRef cboPeriod As FMerge_LookUp, _
                                  ByRef cboBizSource As FMerge_LookUp) As Boolean
        Dim sSql As String

        Dim dtsData As DataSet

        Try
            dtsData = New DataSet
            sSql = "SELECT FiscalMonth, Fin_AR_BizSource_Code FROM Trx_AR_CurrentTax_LiabilitiesAsset_Open WITH (NOLOCK) " & _
                        "WHERE Fin_AR_CurrentTax_LiabilitiesAsset_Open_Code = '" & gf_SqlText(sFinCode) & "'"
            dtsData = gf_ExecuteDataset(sSql)

            With dtsData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            cboPeriod.ReturnID(IsDBStrNull(.Rows(0).Item("FiscalMonth")), "FiscalMonth")
                            cboBizSource.ReturnID(IsDBStrNull(.Rows(0).Item("Fin_AR_BizSource_Code")), "Fin_AR_BizSource_Code")
                        End If
                    End With
                End If 'If data exist
            End With 'With dtsData

            gf_RetrieveRecord = True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_RetrieveRecord = False
        End Try

    End Function
#End Region

#Region " gf_RetrieveRecord "
    ''' <summary>
    ''' Looks up the record code for the current company, year, given period and selected business
    ''' source, and passes it back through sFinCode.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, ByRef sFiscalMonth As String, _
                                      ByRef cboBizSource As FMerge_LookUp) As Boolean
        Dim sSql As String

        Dim dtsData As DataSet

        Try
            gf_RetrieveRecord = True
            dtsData = New DataSet

            ' Clearing sFinCode first makes "no matching row" come back as an empty code.
            ' gf_SaveRecord then treats the record as new and inserts it.
            sFinCode = ""
            sSql = "SELECT Fin_AR_CurrentTax_LiabilitiesAsset_Open_Code FROM Trx_AR_CurrentTax_LiabilitiesAsset_Open WITH (NOLOCK) " & _
                   "WHERE CompanyID = '" & gf_SqlText(gCompanyID) & "' AND " & _
                   "FiscalYear = '" & gf_SqlText(gCurrentYear) & "' AND " & _
                   "      FiscalMonth = '" & gf_SqlText(sFiscalMonth) & "' AND " & _
                   "Fin_AR_BizSource_Code = '" & gf_SqlText(cboBizSource.Text("Fin_AR_BizSource_Code")) & "'"
            dtsData = gf_ExecuteDataset(sSql)

            With dtsData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            sFinCode = .Rows(0).Item("Fin_AR_CurrentTax_LiabilitiesAsset_Open_Code")
                        End If
                    End With
                End If 'If data exist
            End With 'With dtsData

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_RetrieveRecord = False
        End Try

    End Function
#End Region


    ''' <summary>
    ''' Checks the user group's save right when blnIsSave is True and its delete right otherwise,
    ''' both under the form key "MultiCurTaxDETTax". It returns False when the right is missing or
    ''' when the check throws.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean
        Try
            gf_ValidateUserSecurities = True

            If blnIsSave = True Then
                If gf_ValidateAllowSaveForm("MultiCurTaxDETTax", clsData.UserGroupId) = False Then
                    Return False
                End If
            Else
                If gf_ValidateAllowDeleteForm("MultiCurTaxDETTax", clsData.UserGroupId) = False Then
                    Return False
                End If
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            Return False
        End Try
    End Function

#Region " gf_SqlText "
    ''' <summary>
    ''' Doubles each single quote so the value stays inside the quoted SQL literals built in this
    ''' class. For example, A'B becomes A''B.
    ''' </summary>
    Private Function gf_SqlText(ByVal sValue As String) As String
        Return Replace(sValue, "'", "''")
    End Function
#End Region

End Class
