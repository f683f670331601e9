Imports System.Data.SqlClient

''' <summary>
''' Maintains before-tax profit and loss amounts in Trx_AR_PLBeforeTax, one row per company, fiscal
''' year, period, business source, location and department. gf_IntializeForm loads the current
''' year's rows into the summary grid and fills the lookups. gf_Validate checks the entered key
''' combination. gf_SaveRecord and gf_DeleteRecord then write an audit entry before calling the
''' insert, update or delete stored procedure. Every query and procedure call is scoped by the
''' shared globals gCompanyID and gCurrentYear, and gTransactionYearType decides whether a period is
''' required. An empty sFinCode means a new record throughout, and a non-empty one names the
''' existing row.
''' </summary>
Public Class clsTrxARPLBeforeTax
    Inherits clsData

#Region " Class Attributes "
#End Region

#Region " Class Methods and Functions "

    ''' <summary>
    ''' The parameterless overrides satisfy clsData but never assign a result, so the Boolean ones
    ''' return False and gf_RetrieveRecord returns Nothing; real work is done by the overloads that
    ''' take the form's controls.
    ''' </summary>
    Public Overrides Function gf_DeleteRecord() As Boolean
        ' Do nothing.
    End Function
    Public Overrides Function gf_IntializeForm() As Boolean
        ' Do nothing.
    End Function
    Public Overrides Function gf_RetrieveRecord() As DataSet
        ' Do nothing.
    End Function
    Public Overrides Function gf_SaveRecord() As Boolean
        ' Do nothing.
    End Function
    Public Overrides Function gf_Validate() As Boolean
        ' Do nothing.
    End Function

    ''' <summary>
    ''' Result is True only when the grid binding and both lookup initialisers finish without
    ''' throwing; on an exception the handler is called and the function keeps its default False.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef dgvSummary As DrateTix.FMerge_DataGridView_Ext, _
                                    ByRef txtYear As DrateTix.FMerge_TextBox, _
                                    ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                    ByRef lblPeriod As Label, _
                                    ByRef cboBizSource As DrateTix.FMerge_LookUp, _
                                    ByRef cboLocation As DrateTix.FMerge_LookUp, _
                                    ByRef cboDepartment As DrateTix.FMerge_LookUp) As Boolean

        Try
            'To retrieve all existing records in Trx_AR_PLBeforeTax, display it in dgvSummary
            'Display first year data Asc
            Dim sSql As String
            Dim dsData As DataSet
            ' Inner joins drop any transaction row whose business source, location or department
            ' has no master row. Casting FiscalMonth to int sorts period "10" after "9" instead of
            ' between "1" and "2".
            sSql = "SELECT Fin_AR_PLBeforeTax_Code, B.Description AS BizSource, C.Description AS Location, D.Description AS Department, " & _
                   "       FiscalMonth " & _
                   "FROM Trx_AR_PLBeforeTax A WITH (NOLOCK) INNER JOIN M_AR_BizSource B WITH (NOLOCK) ON " & _
                   "     A.Fin_AR_BizSource_Code = B.Fin_AR_BizSource_Code " & _
                   "     INNER JOIN M_AR_Location C WITH (NOLOCK) ON A.Fin_AR_Location_Code = C.Fin_AR_Location_Code " & _
                   "     INNER JOIN M_AR_Department D WITH (NOLOCK) ON A.Fin_AR_Department_Code = D.Fin_AR_Department_Code " & _
                   "WHERE A.CompanyID = '" & gCompanyID & "' AND FiscalYear = '" & gCurrentYear & "' ORDER BY CAST(FiscalMonth AS int)"
            dsData = clsConnection.gf_ExecuteDataset(sSql)

            With dgvSummary.dgvData
                .DataSource = dsData.Tables(0)
                .Refresh()
                ' The key column stays in the bound table so a selected row still carries its
                ' code; it is only hidden from view.
                .Columns("Fin_AR_PLBeforeTax_Code").Visible = False
                .Columns("BizSource").HeaderText = "Business Source"
                .Columns("BizSource").Width = 150
                .Columns("Location").HeaderText = "Location"
                .Columns("Location").Width = 150
                .Columns("Department").HeaderText = "Department"
                .Columns("Department").Width = 150
                .Columns("FiscalMonth").HeaderText = "Period"
                .Columns("FiscalMonth").Width = 85
            End With

            'Initialize combobox data
            gs_ARTranxInitializePeriod(txtYear, cboPeriod, lblPeriod)
            gs_ARTranxInitializeBizLocDepart(cboBizSource, cboLocation, cboDepartment, True, True)
            gf_IntializeForm = True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Function

    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure: AR profile, period, business
    ''' source/location/department combination, then duplicates. The ErrorProvider is cleared first
    ''' so marks from an earlier attempt do not linger on controls that are now valid.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef ErrorProvider As System.Windows.Forms.ErrorProvider, _
                                ByRef sFinCode As String, _
                                ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                ByRef cboBizSource As DrateTix.FMerge_LookUp, _
                                ByRef cboLocation As DrateTix.FMerge_LookUp, _
                                ByRef cboDepartment As DrateTix.FMerge_LookUp) As Boolean

        Dim sSql As String
        Dim dsData As DataSet

        Try
            gf_Validate = True
            ErrorProvider.Clear()

            dsData = New DataSet

            'Check AR Parameter Month, Locn and Deptm Index is set or not?
            If gf_DetermineIsARProfileExists() = False Then
                ' A missing profile is reported by message box rather than on a control, since no
                ' single field is at fault.
                gclsError.gf_ErrorHandler("NoARProfile", MessageBoxButtons.OK, MessageBoxIcon.Hand, True)
                gf_Validate = False
                Exit Function
            End If

            ' In "YEAR" mode no period is required, so an empty period passes here.
            If gTransactionYearType <> "YEAR" Then
                If cboPeriod.Text.Trim = "" Then
                    ErrorProvider.SetError(cboPeriod, clsError.resourcesError.GetString("InvARPeriod"))
                    gf_Validate = False
                    Exit Function
                End If
            End If

            'To Check Challenger table Trx_AR_FinancialCtrl  and AR table Trx_AR_Depn (Locn and Deptm) is set
            If gf_ARTranxValidatedBizLocDepart(ErrorProvider, cboBizSource, cboLocation, cboDepartment) = False Then
                gf_Validate = False
                Exit Function
            End If

            'to check FiscalYear,FiscalMonth,Fin_AR_BizSource_Code, Fin_AR_Location_Code, Fin_AR_Department_Code is already exists in Trx_AR_PLBeforeTax
            sSql = "SELECT * FROM Trx_AR_PLBeforeTax WITH (NOLOCK) " & _
                   "WHERE CompanyID = '" & gCompanyID & "' AND FiscalYear = '" & gCurrentYear & "' AND " & _
                   "      FiscalMonth = '" & cboPeriod.Text("FiscalMonth") & "' AND " & _
                   "      Fin_AR_BizSource_Code = '" & cboBizSource.Text("Fin_AR_BizSource_Code") & "' AND " & _
                   "      Fin_AR_Location_Code = '" & cboLocation.Text("Fin_AR_Location_Code") & "' AND " & _
                   "      Fin_AR_Department_Code = '" & cboDepartment.Text("Fin_AR_Department_Code") & "'"
            'Append this line when under update mode
            If sFinCode <> "" Then
                sSql = sSql & " AND Fin_AR_PLBeforeTax_Code <> '" & sFinCode & "'"
            End If

            dsData = clsConnection.gf_ExecuteDataset(sSql)

            With dsData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' The period is marked as a duplicate only outside "YEAR" mode,
                            ' matching the earlier period check.
                            If gTransactionYearType <> "YEAR" Then
                                ErrorProvider.SetError(cboPeriod, clsError.resourcesError.GetString("InvalidDuplicateRecords"))
                            End If

                            ErrorProvider.SetError(cboBizSource, clsError.resourcesError.GetString("InvalidDuplicateRecords"))
                            ErrorProvider.SetError(cboLocation, clsError.resourcesError.GetString("InvalidDuplicateRecords"))
                            ErrorProvider.SetError(cboDepartment, clsError.resourcesError.GetString("InvalidDuplicateRecords"))
                            gf_Validate = False
                            Exit Function
                        End If
                    End With
                End If
            End With
        Catch ex As Exception
            ' Any exception fails validation, which blocks the save that follows it.
            gclsError.gf_ErrorHandler(ex, False)
            gf_Validate = False
        End Try

    End Function

    ''' <summary>
    ''' Returns False at once for an empty code. The existing row is read before the delete
    ''' procedure runs, because once it is gone the join that supplies the audit fields would return
    ''' nothing.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef sFinCode As String, ByRef sFormName As String) As Boolean
        Dim sptype As SqlParameter
        Dim sSPName As String
        Dim strLocation As String, strDepartment As String
        Dim strFiscalYear As String, strFiscalMonth As String
        Dim strCode As String, strDesc As String

        Try
            strFiscalYear = ""
            strFiscalMonth = ""
            strCode = ""
            strDesc = ""
            strLocation = ""
            strDepartment = ""

            If sFinCode = "" Then Exit Function

            sSPName = "Finproc_Trx_AR_PLBeforeTaxDelete"

            'Actual Info Details
            sptype = New SqlParameter("@Fin_AR_PLBeforeTax_Code", SqlDbType.Int)
            ' The string code is assigned to an Int parameter; the provider converts it when the
            ' command executes, and a non-numeric code throws into the Catch.
            sptype.Value = sFinCode

            ' If no row matches, the audit receives the empty strings set above instead of failing
            ' the delete.
            gf_RetrieveExistingCode(sFinCode, strFiscalYear, strFiscalMonth, _
                                    strCode, strDesc, strLocation, strDepartment)

            'do audit trail insert
            If gf_AuditTrialInsert(sFormName, strLocation, strDepartment, "", "", "", _
                                    strCode, strDesc, "", "", _
                                    strFiscalYear, strFiscalMonth, "", "Delete", False) = False Then
                ' A failed audit insert stops the delete before the stored procedure runs.
                gf_DeleteRecord = False
                Exit Function
            End If

            ' Success is reported as soon as this call returns without throwing.
            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSPName, sptype)
            gf_DeleteRecord = True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_DeleteRecord = False
        End Try

    End Function

    ''' <summary>
    ''' An empty sFinCode selects the insert procedure, and anything else selects update with
    ''' sFinCode as the key. The same parameter list is passed in both cases; only sptCode differs,
    ''' and its name decides which procedure argument it binds to.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef sFinCode As String, ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                    ByRef cboBizSource As DrateTix.FMerge_LookUp, ByRef cboLocation As DrateTix.FMerge_LookUp, _
                                    ByRef cboDepartment As DrateTix.FMerge_LookUp, _
                                    ByRef txtPL As DrateTix.FMerge_NumberBox, ByRef sFormName As String) As Boolean

        Dim sptCompanyId As SqlParameter
        Dim sptFiscalYear As SqlParameter
        Dim sptFiscalMonth As SqlParameter
        Dim sptBizSource As SqlParameter
        Dim sptLocation As SqlParameter
        Dim sptDepartment As SqlParameter
        Dim sptPL As SqlParameter
        Dim sptCode As SqlParameter
        Dim sSPName As String
        Dim sAction As String
        Try
            sAction = ""
            'Initialize data modify
            sptCompanyId = New SqlParameter("@CompanyID", SqlDbType.Int)
            sptFiscalYear = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            sptFiscalMonth = New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            sptBizSource = New SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.Int)
            sptLocation = New SqlParameter("@Fin_AR_Location_Code", SqlDbType.Int)
            sptDepartment = New SqlParameter("@Fin_AR_Department_Code", SqlDbType.Int)
            sptPL = New SqlParameter("@Amount", SqlDbType.Decimal)
            sptCode = New SqlParameter("@Fin_AR_Trx_ReturnCode", SqlDbType.Int)

            If sFinCode = "" Then
                sSPName = "Finproc_Trx_AR_PLBeforeTaxInsert"
                ' The insert procedure can hand back the new key through this output parameter.
                ' The value stays in sptCode, and this method does not copy it into sFinCode.
                sptCode.Direction = ParameterDirection.Output
                sptCode.Value = ""
                sptCode.Value = 0
                sAction = "Insert"
            Else
                sSPName = "Finproc_Trx_AR_PLBeforeTaxUpdate"
                'Actual Info Details
                sptCode = New SqlParameter("@Fin_AR_PLBeforeTax_Code", SqlDbType.Int)
                sptCode.Value = sFinCode
                sAction = "Update"
            End If

            sptCompanyId.Value = gCompanyID
            sptFiscalYear.Value = gCurrentYear
            ' Column-indexed Text values supply the codes sent to the procedure, while plain Text
            ' values are what the audit trail records as location, department and description.
            sptFiscalMonth.Value = cboPeriod.Text("FiscalMonth")
            sptBizSource.Value = cboBizSource.Text("Fin_AR_BizSource_Code")
            sptLocation.Value = cboLocation.Text("Fin_AR_Location_Code")
            sptDepartment.Value = cboDepartment.Text("Fin_AR_Department_Code")
            sptPL.Value = IsDBNumberNull(txtPL.Text)

            'do audit trail insert
            If gf_AuditTrialInsert(sFormName, cboLocation.Text, cboDepartment.Text, "", "", "", _
                                    cboBizSource.Text("Code"), cboBizSource.Text, "", "", _
                                    gCurrentYear, sptFiscalMonth.Value, "", sAction, False) = False Then
                ' An audit insert that fails aborts the save before any stored procedure runs.
                gf_SaveRecord = False
                Exit Function
            End If


            'Then executing dataset
            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSPName, _
                                        sptCompanyId, sptFiscalYear, sptFiscalMonth, _
                                        sptBizSource, sptLocation, _
                                        sptDepartment, sptPL, sptCode)
            gf_SaveRecord = True

        Catch ex As Exception
            ' The result is False both before and after the handler runs, so a failed save never
            ' reports success.
            gf_SaveRecord = False
            gclsError.gf_ErrorHandler(ex, True)
            gf_SaveRecord = False
        End Try
    End Function

    ''' <summary>
    ''' Fills the ByRef outputs from the first row matching the code within the current company. On
    ''' no match or any exception the outputs keep the caller's values, and the Boolean result is
    ''' never assigned, so it is always False. gf_DeleteRecord ignores it.
    ''' </summary>
    Private Function gf_RetrieveExistingCode(ByRef sFinCode As String, _
                                            ByRef sFiscalYear As String, ByRef sFiscalMonth As String, _
                                            ByRef sCode As String, ByRef sDescription As String, _
                                            ByRef sLocation As String, ByRef sDepartment As String) As Boolean

        Dim sSql As String
        Dim dsData As DataSet
        Try
            dsData = New DataSet

            'To get existing data
            sSql = "SELECT FiscalYear, FiscalMonth, B.Code, B.Description, C.Description AS Location, D.Description AS Department " & _
                   "FROM Trx_AR_PLBeforeTax A WITH (NOLOCK) INNER JOIN M_AR_BizSource B WITH (NOLOCK) ON " & _
                   "     A.Fin_AR_BizSource_Code = B.Fin_AR_BizSource_Code " & _
                   "     INNER JOIN M_AR_Location C WITH (NOLOCK) ON A.Fin_AR_Location_Code = C.Fin_AR_Location_Code " & _
                   "     INNER JOIN M_AR_Department D WITH (NOLOCK) ON A.Fin_AR_Department_Code = D.Fin_AR_Department_Code " & _
                   "WHERE A.CompanyID = '" & gCompanyID & "' AND Fin_AR_PLBeforeTax_Code = '" & sFinCode & "'"

            dsData = clsConnection.gf_ExecuteDataset(sSql)

            With dsData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' Each Item is an Object converted implicitly to String. A DBNull here
                            ' throws, and the empty Catch leaves this and later fields at their
                            ' earlier values.
                            sFiscalYear = .Rows(0).Item("FiscalYear")
                            sFiscalMonth = .Rows(0).Item("FiscalMonth")
                            sCode = .Rows(0).Item("Code")
                            sDescription = .Rows(0).Item("Description")
                            sLocation = .Rows(0).Item("Location")
                            sDepartment = .Rows(0).Item("Department")
                        End If
                    End With
                End If
            End With
        Catch ex As Exception
            ' Do nothing.
        End Try
    End Function

    ''' <summary>
    ''' Loads one record into the edit controls by code. The query is not filtered by company, and
    ''' the trailing tab is only whitespace to SQL Server. With no matching row the controls are
    ''' left untouched and the result is still True.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, _
                                        ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                        ByRef cboBizSource As DrateTix.FMerge_LookUp, _
                                        ByRef cboLocation As DrateTix.FMerge_LookUp, _
                                        ByRef cboDepartment As DrateTix.FMerge_LookUp, _
                                        ByRef txtPL As DrateTix.FMerge_NumberBox) As Boolean

        Dim sSql As String
        Dim dsData As DataSet

        Try
            dsData = New DataSet

            'Retrieve FiscalMonth ,Fin_AR_BizSource_Code, Fin_AR_Location_Code and Fin_AR_Department_Code
            'from Trx_AR_PLBeforeTax which match with the given code
            sSql = "SELECT FiscalMonth, Fin_AR_BizSource_Code, Fin_AR_Location_Code, Fin_AR_Department_Code, Amount " & _
                    "FROM Trx_AR_PLBeforeTax WITH (NOLOCK) " & _
                    "WHERE Fin_AR_PLBeforeTax_Code = '" & sFinCode & "'" & vbTab

            dsData = clsConnection.gf_ExecuteDataset(sSql)

            With dsData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        'There is only one record in dgvSummary because Financial Code is unique

                        If .Rows.Count > 0 Then
                            'return cbo FiscalMonth,Fin_AR_BizSource_Code, Fin_AR_Location_Code and Fin_AR_Department_Code
                            'with the correct Code
                            cboPeriod.ReturnID(IsDBStrNull(.Rows(0).Item("FiscalMonth")), "FiscalMonth")
                            'return cbo Fin_AR_BizSource_Code
                            cboBizSource.ReturnID(IsDBStrNull(.Rows(0).Item("Fin_AR_BizSource_Code")), "Fin_AR_BizSource_Code")
                            'Return cbo Fin_AR_Location_Code
                            cboLocation.ReturnID(IsDBStrNull(.Rows(0).Item("Fin_AR_Location_Code")), "Fin_AR_Location_Code")
                            'Return cbo Fin_AR_Department_Code
                            cboDepartment.ReturnID(IsDBStrNull(.Rows(0).Item("Fin_AR_Department_Code")), "Fin_AR_Department_Code")
                            'Retrieve txtPL with correct value
                            txtPL.Text = clsExtended.FormatNumber(IsDBNumberNull(.Rows(0).Item("Amount")), False)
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
    ''' Finds the key of the row matching the given period and the three lookups for the current
    ''' company and year. Unlike gf_Validate, the period comes from a plain string argument instead
    ''' of the period lookup.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, ByRef sFiscalMonth As String, _
                                       ByRef cboBizSource As DrateTix.FMerge_LookUp, ByRef cboLocation As DrateTix.FMerge_LookUp, _
                                        ByRef cboDepartment As DrateTix.FMerge_LookUp) As Boolean
        Dim sSql As String
        Dim dsData As DataSet

        Try
            gf_RetrieveRecord = True
            dsData = New DataSet
            ' sFinCode is cleared before the query, so after the call an empty value means no row
            ' matched, while the result stays True unless an exception occurs.
            sFinCode = ""
            sSql = "SELECT Fin_AR_PLBeforeTax_Code FROM Trx_AR_PLBeforeTax WITH (NOLOCK) " & _
                   "WHERE CompanyID = '" & gCompanyID & "' AND FiscalYear = '" & gCurrentYear & "' AND " & _
                   "      FiscalMonth = '" & sFiscalMonth & "' AND Fin_AR_BizSource_Code = '" & cboBizSource.Text("Fin_AR_BizSource_Code") & "' AND " & _
                   "      Fin_AR_Location_Code = '" & cboLocation.Text("Fin_AR_Location_Code") & "' AND " & _
                   "      Fin_AR_Department_Code = '" & cboDepartment.Text("Fin_AR_Department_Code") & "'"

            dsData = clsConnection.gf_ExecuteDataset(sSql)

            With dsData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ' Only the first row is used, so if several rows share the combination
                            ' the choice depends on the order the server returns them.
                            sFinCode = .Rows(0).Item("Fin_AR_PLBeforeTax_Code")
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
    ''' blnIsSave True checks save permission for the "MultiIncomeExp" form key and False checks
    ''' delete permission, both for the current UserGroupId; either branch overwrites the initial
    ''' True.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean
        Try
            gf_ValidateUserSecurities = True

            If blnIsSave = True Then
                gf_ValidateUserSecurities = gf_ValidateAllowSaveForm("MultiIncomeExp", UserGroupId)
            Else
                gf_ValidateUserSecurities = gf_ValidateAllowDeleteForm("MultiIncomeExp", UserGroupId)
            End If

        Catch ex As Exception
            ' An exception during the permission check denies the action instead of allowing it.
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False

        End Try
    End Function
#End Region

End Class
