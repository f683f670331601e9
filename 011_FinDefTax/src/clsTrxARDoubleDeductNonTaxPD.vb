''' <summary>
''' Keeps records of table Trx_AR_DoubleDeductNonTaxPD for the current company and fiscal year,
''' taken from the globals gCompanyID and gCurrentYear. It fills a summary grid and sets up the
''' entry lookups, validates an entry and rejects duplicates, reads a record back into the lookups,
''' and saves or deletes through stored procedures. A record is identified by
''' Fin_AR_DoubleDeductNonTaxPD_Code, passed around as the string sFinCode, where an empty string
''' stands for a new record. Save and delete both write an audit-trail entry before calling their
''' stored procedure, and they stop without touching the table when that entry fails. Queries are
''' built by concatenating text, so each value is passed through gf_SQLQuote, while saves and
''' deletes send typed SqlParameters.
''' </summary>
Public Class clsTrxARDoubleDeductNonTaxPD
    Inherits clsData

#Region "Custom Method"

    ''' <summary>
    ''' Binds the grid to every record of the current company and year, then hands the period,
    ''' business source/location/department and item lookups to the shared initializers. The grid is
    ''' set up before the lookups, so an exception in the query skips the lookup setup as well.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef dgvSummary As DrateTix.FMerge_DataGridView_Ext, _
                                     ByRef txtYear As DrateTix.FMerge_TextBox, _
                                     ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                     ByRef lblPeriod As System.Windows.Forms.Label, _
                                     ByRef cboItem As DrateTix.FMerge_LookUp, _
                                     ByRef cboBizSource As DrateTix.FMerge_LookUp, _
                                     ByRef cboLocation As DrateTix.FMerge_LookUp, _
                                     ByRef cboDepartment As DrateTix.FMerge_LookUp) As Boolean

        Dim sSQLCmd As String
        Dim dtsRecord As DataSet

        Try
            ' The inner joins drop any record whose item, business source, location or department
            ' code has no match in its master table, so such a record is not shown. Casting
            ' FiscalMonth to int sorts months numerically: "2", "9", "10" rather than the text
            ' order "10", "2", "9". Within a month, rows sort by item code.
            sSQLCmd = "SELECT Fin_AR_DoubleDeductNonTaxPD_Code, B.Code, B.Description, C.Description AS BizSource, D.Description AS Location," & _
                      "        E.Description AS Department, FiscalMonth FROM Trx_AR_DoubleDeductNonTaxPD A WITH (NOLOCK) INNER JOIN M_AR_AccCode B WITH (NOLOCK) ON " & _
                      "     A.Fin_AR_AccCode = B.Fin_AR_AccCode " & _
                      "     INNER JOIN M_AR_BizSource C WITH (NOLOCK) ON A.Fin_AR_BizSource_Code = C.Fin_AR_BizSource_Code " & _
                      "     INNER JOIN M_AR_Location D WITH (NOLOCK) ON A.Fin_AR_Location_Code = D.Fin_AR_Location_Code " & _
                      "     INNER JOIN M_AR_Department E WITH (NOLOCK) ON A.Fin_AR_Department_Code = E.Fin_AR_Department_Code " & _
                      "WHERE A.CompanyID = '" & gf_SQLQuote(gCompanyID) & "' AND FiscalYear = '" & gf_SQLQuote(gCurrentYear) & "' " & _
                      "ORDER BY CAST(FiscalMonth AS int), B.Code"
            dtsRecord = gf_ExecuteDataset(sSQLCmd)

            With dgvSummary.dgvData
                ' The column names set below must match the aliases in the SELECT above; renaming
                ' an alias there makes the Columns lookup fail and sends control to the Catch.
                .DataSource = dtsRecord.Tables(0)
                .Refresh()

                ' The key stays in the bound table but is hidden, so each grid row still carries
                ' the code of its record.
                .Columns("Fin_AR_DoubleDeductNonTaxPD_Code").Visible = False
                .Columns("Code").HeaderText = "Item Code"
                .Columns("Code").Width = 100
                .Columns("Description").HeaderText = "Item Description"
                .Columns("Description").Width = 300
                .Columns("BizSource").HeaderText = "Business Source"
                .Columns("BizSource").Width = 120
                .Columns("Location").HeaderText = "Location"
                .Columns("Location").Width = 120
                .Columns("Department").HeaderText = "Department"
                .Columns("Department").Width = 120
                .Columns("FiscalMonth").HeaderText = "Period"
                .Columns("FiscalMonth").Width = 85

            End With

            Call gs_ARTranxInitializePeriod(txtYear, cboPeriod, lblPeriod)
            Call gs_ARTranxInitializeBizLocDepart(cboBizSource, cboLocation, cboDepartment, True, True)
            ' The string argument is passed as it stands to the shared item initializer.
            Call gs_ARTranxInitializeARAcc(cboItem, "DoubleDeductNonTaxPD")

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Function

    ''' <summary>
    ''' Runs the checks in a fixed order and stops at the first failure: the AR profile exists, the
    ''' period is filled unless the year type is "YEAR", the item is filled, business
    ''' source/location/department pass the shared check, and no other record has the same
    ''' combination. Field errors are shown through ErrorProvider, and True is returned only when
    ''' every check passes.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef ErrorProvider As ErrorProvider, _
                                ByRef sFinCode As String, _
                                ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                ByRef cboItem As DrateTix.FMerge_LookUp, _
                                ByRef cboBizSource As DrateTix.FMerge_LookUp, _
                                ByRef cboLocation As DrateTix.FMerge_LookUp, _
                                ByRef cboDepartment As DrateTix.FMerge_LookUp) As Boolean

        Dim sSQLCmd As String
        Dim dtsRecord As DataSet
        Dim dttTranx As DataTable

        Try
            ' The result starts as True, so each failing branch only needs to set False and exit.
            gf_Validate = True

            ' Clears the markers from an earlier run, so only the problems found now are shown.
            ErrorProvider.Clear()

            dtsRecord = New DataSet

            If gf_DetermineIsARProfileExists() = False Then
                gclsError.gf_ErrorHandler("NoARProfile", MessageBoxButtons.OK, MessageBoxIcon.Hand, True)
                gf_Validate = False
                Exit Function
            End If

            ' When the year type is "YEAR", the period may be empty, but the duplicate query below
            ' still reads the month from cboPeriod.
            If gTransactionYearType <> "YEAR" Then
                If cboPeriod.Text.Trim = "" Then
                    ErrorProvider.SetError(cboPeriod, resourcesError.GetString("InvARPeriod"))
                    gf_Validate = False
                    Exit Function
                End If
            End If

            If cboItem.Text.Trim = "" Then
                ErrorProvider.SetError(cboItem, resourcesError.GetString("InvalidIncomeExpenditureItem"))
                gf_Validate = False
                Exit Function
            End If

            If gf_ARTranxValidatedBizLocDepart(ErrorProvider, cboBizSource, cboLocation, cboDepartment) = False Then
                gf_Validate = False
                Exit Function
            End If

            ' A duplicate is any record of the same company and year with equal month, item,
            ' business source, location and department codes. The amount is not compared.
            sSQLCmd = "SELECT * FROM Trx_AR_DoubleDeductNonTaxPD WITH (NOLOCK) WHERE CompanyID = '" & gf_SQLQuote(gCompanyID) & "' AND FiscalYear = '" & gf_SQLQuote(gCurrentYear) & "' AND " & _
                      "      FiscalMonth = '" & gf_SQLQuote(cboPeriod.Text("FiscalMonth")) & "' AND " & _
                      "      Fin_AR_AccCode = '" & gf_SQLQuote(cboItem.Text("Fin_AR_AccCode")) & "' AND " & _
                      "      Fin_AR_BizSource_Code = '" & gf_SQLQuote(cboBizSource.Text("Fin_AR_BizSource_Code")) & "' AND " & _
                      "      Fin_AR_Location_Code = '" & gf_SQLQuote(cboLocation.Text("Fin_AR_Location_Code")) & "' AND " & _
                      "      Fin_AR_Department_Code = '" & gf_SQLQuote(cboDepartment.Text("Fin_AR_Department_Code")) & "'"

            ' When an existing record is edited, it is left out of the search. For example, if
            ' record 15 is saved with unchanged fields, the query would otherwise find record 15
            ' itself and report a duplicate.
            If sFinCode <> "" Then
                sSQLCmd += " AND Fin_AR_DoubleDeductNonTaxPD_Code <> '" & gf_SQLQuote(sFinCode) & "'"
            End If
            dtsRecord = gf_ExecuteDataset(sSQLCmd)

            With dtsRecord
                If .Tables.Count > 0 Then
                    dttTranx = .Tables(0)
                    If dttTranx.Rows.Count > 0 Then
                        ' The period is marked only when the period is part of the entry; the
                        ' other four fields are always marked.
                        If gTransactionYearType <> "YEAR" Then
                            ErrorProvider.SetError(cboPeriod, resourcesError.GetString("InvalidDuplicateRecords"))
                        End If

                        ErrorProvider.SetError(cboItem, resourcesError.GetString("InvalidDuplicateRecords"))
                        ErrorProvider.SetError(cboBizSource, resourcesError.GetString("InvalidDuplicateRecords"))
                        ErrorProvider.SetError(cboLocation, resourcesError.GetString("InvalidDuplicateRecords"))
                        ErrorProvider.SetError(cboDepartment, resourcesError.GetString("InvalidDuplicateRecords"))

                        gf_Validate = False
                        Exit Function
                    End If
                    dttTranx = Nothing
                End If
            End With

        Catch ex As Exception
            ' Any exception is reported and counted as a failed validation, so the caller does not
            ' save.
            gclsError.gf_ErrorHandler(ex, False)
            gf_Validate = False
        End Try

    End Function

    ''' <summary>
    ''' Deletes the record with the given code. An empty code exits at once and returns the Boolean
    ''' default False. The record's descriptions are read first for the audit entry; if writing that
    ''' entry fails, nothing is deleted.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef sFinCode As String, ByRef sFormName As String) As Boolean

        Dim sSPName As String
        Dim sParamName As SqlClient.SqlParameter
        Dim sCode As String
        Dim sDescription As String
        Dim sYear As String
        Dim sMonth As String
        Dim sBizSource As String
        Dim sLocation As String
        Dim sDepartment As String

        Try
            ' These start empty so that, when no joined row is found, the audit entry receives
            ' empty strings instead of Nothing.
            sYear = ""
            sMonth = ""
            sCode = ""
            sDescription = ""
            sBizSource = ""
            sLocation = ""
            sDepartment = ""

            If sFinCode = "" Then
                Exit Function
            End If

            sSPName = "Finproc_Trx_AR_DoubleDeductNonTaxPDDelete"

            sParamName = New SqlClient.SqlParameter("@Fin_AR_DoubleDeductNonTaxPD_Code", SqlDbType.Int)
            ' The string is assigned to an Int parameter and converted when the command runs; a
            ' non-numeric code fails there and ends in the Catch.
            sParamName.Value = sFinCode

            ' This has to come before the stored procedure, because after the delete the joined
            ' row no longer exists. Exceptions from it are rethrown and handled by the Catch
            ' below.
            Call gf_RetrieveExistingCode(sFinCode, sYear, sMonth, sCode, sDescription, sBizSource, sLocation, sDepartment)

            If gf_AuditTrialInsert(sFormName, sBizSource, sLocation, sDepartment, "", "", sCode, sDescription, "", "", sYear, sMonth, "", "Delete", False) = False Then
                gf_DeleteRecord = False
                Exit Function
            End If

            ' The result is True once the procedure returns without an exception; no affected-row
            ' count is checked.
            Call gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSPName, New SqlClient.SqlParameter() {sParamName})
            gf_DeleteRecord = True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_DeleteRecord = False

        End Try

    End Function

    ''' <summary>
    ''' Inserts when sFinCode is empty and otherwise updates that record, using one of two stored
    ''' procedures with the same nine-parameter layout. The lookups supply codes to the procedure,
    ''' while the audit entry receives their displayed text, and the audit entry is written first.
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef sFinCode As String, _
                                  ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                  ByRef cboItem As DrateTix.FMerge_LookUp, _
                                  ByRef cboBizSource As DrateTix.FMerge_LookUp, _
                                  ByRef cboLocation As DrateTix.FMerge_LookUp, _
                                  ByRef cboDepartment As DrateTix.FMerge_LookUp, _
                                  ByRef txtAmt As DrateTix.FMerge_NumberBox, _
                                  ByRef sFormName As String) As Boolean

        Dim sSPName As String
        Dim sAction As String

        Dim CompanyID As SqlClient.SqlParameter
        Dim FiscalYear As SqlClient.SqlParameter
        Dim FiscalMonth As SqlClient.SqlParameter
        Dim Fin_AR_AccCode As SqlClient.SqlParameter
        Dim Fin_AR_BizSource_Code As SqlClient.SqlParameter
        Dim Fin_AR_Location_Code As SqlClient.SqlParameter
        Dim Fin_AR_Department_Code As SqlClient.SqlParameter
        Dim Amount As SqlClient.SqlParameter
        Dim Fin_AR_Trx_ReturnCode As SqlClient.SqlParameter

        Try
            sAction = ""

            'CompanyID
            CompanyID = New SqlClient.SqlParameter("@CompanyID", SqlDbType.Int)

            'FiscalYear
            FiscalYear = New SqlClient.SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)

            'FiscalMonth
            FiscalMonth = New SqlClient.SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)


            'Fin_AR_AccCode
            Fin_AR_AccCode = New SqlClient.SqlParameter("@Fin_AR_AccCode", SqlDbType.Int)

            'Fin_AR_BizSource_Code
            Fin_AR_BizSource_Code = New SqlClient.SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.Int)

            'Fin_AR_Location_Code
            Fin_AR_Location_Code = New SqlClient.SqlParameter("@Fin_AR_Location_Code", SqlDbType.Int)

            'Fin_AR_Department_Code
            Fin_AR_Department_Code = New SqlClient.SqlParameter("@Fin_AR_Department_Code", SqlDbType.Int)

            'Amount
            Amount = New SqlClient.SqlParameter("@Amount", SqlDbType.Decimal)

            'Fin_AR_Trx_ReturnCode
            Fin_AR_Trx_ReturnCode = New SqlClient.SqlParameter("@Fin_AR_Trx_ReturnCode", SqlDbType.Int)

            ' On insert, the last parameter is an output parameter that starts at 0. Its returned
            ' value is not copied into sFinCode here.
            If sFinCode = "" Then
                sSPName = "Finproc_Trx_AR_DoubleDeductNonTaxPDInsert"

                Fin_AR_Trx_ReturnCode.Direction = ParameterDirection.Output
                Fin_AR_Trx_ReturnCode.Value = ""
                Fin_AR_Trx_ReturnCode.Value = 0

                sAction = "Insert"
            Else
                sSPName = "Finproc_Trx_AR_DoubleDeductNonTaxPDUpdate"

                ' On update, the variable is replaced by the key parameter, so the same array
                ' below carries the record key in the last slot instead of the output parameter.
                Fin_AR_Trx_ReturnCode = New SqlClient.SqlParameter("@Fin_AR_DoubleDeductNonTaxPD_Code", SqlDbType.Int)
                Fin_AR_Trx_ReturnCode.Value = sFinCode

                sAction = "Update"
            End If

            CompanyID.Value = gCompanyID
            FiscalYear.Value = gCurrentYear
            ' Each lookup is asked for the named code column of its selection; these are the same
            ' columns that gf_Validate used for its duplicate check.
            FiscalMonth.Value = cboPeriod.Text("FiscalMonth")
            Fin_AR_AccCode.Value = cboItem.Text("Fin_AR_AccCode")
            Fin_AR_BizSource_Code.Value = cboBizSource.Text("Fin_AR_BizSource_Code")
            Fin_AR_Location_Code.Value = cboLocation.Text("Fin_AR_Location_Code")
            Fin_AR_Department_Code.Value = cboDepartment.Text("Fin_AR_Department_Code")
            Amount.Value = IsDBNumberNull(txtAmt.Text)

            ' The audit entry uses the descriptive text of the lookups and the item's "Code".
            ' FiscalMonth.Value is passed, so it holds the same month that is sent to the
            ' procedure.
            If gf_AuditTrialInsert(sFormName, cboBizSource.Text, cboLocation.Text, cboDepartment.Text, "", "", cboItem.Text("Code"), cboItem.Text, "", "", gCurrentYear, FiscalMonth.Value, "", sAction, False) = False Then
                gf_SaveRecord = False
                Exit Function
            End If
            ' The nine parameters are built fresh on each call, so no parameter object is shared
            ' between saves.
            Call gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSPName, New SqlClient.SqlParameter() _
            {CompanyID, FiscalYear, FiscalMonth, _
             Fin_AR_AccCode, Fin_AR_BizSource_Code, _
             Fin_AR_Location_Code, Fin_AR_Department_Code, _
             Amount, Fin_AR_Trx_ReturnCode})

            gf_SaveRecord = True

        Catch ex As Exception
            ' The result is set to False both before and after the handler, so it is False
            ' whatever the handler does.
            gf_SaveRecord = False
            gclsError.gf_ErrorHandler(ex, True)
            gf_SaveRecord = False
        End Try

    End Function

    ''' <summary>
    ''' Fills the ByRef outputs from the first matching row. If there is no row, the outputs keep
    ''' the values passed in; an exception is passed on to the caller. The function never sets True.
    ''' </summary>
    Private Function gf_RetrieveExistingCode(ByRef sFinCode As String, ByRef sFiscalYear As String, ByRef sFiscalMonth As String, _
                                             ByRef sCode As String, ByRef sDescription As String, ByRef sBizSource As String, _
                                             ByRef sLocation As String, ByRef sDepartment As String) As Boolean

        Dim sSQLCmd As String
        Dim dtsRecord As DataSet

        Try
            dtsRecord = New DataSet

            ' Because of the inner joins, a record with a missing master row returns no row here,
            ' and the outputs keep their empty values. Assigning a DBNull column to a String
            ' throws InvalidCastException, which is rethrown to the caller.
            sSQLCmd = "SELECT FiscalYear, FiscalMonth, B.Code, B.Description, C.Description AS BizSource, D.Description AS Location," & _
                      "        E.Description AS Department FROM Trx_AR_DoubleDeductNonTaxPD A WITH (NOLOCK) INNER JOIN M_AR_AccCode B WITH (NOLOCK) ON " & _
                      "     A.Fin_AR_AccCode = B.Fin_AR_AccCode " & _
                      "     INNER JOIN M_AR_BizSource C WITH (NOLOCK) ON A.Fin_AR_BizSource_Code = C.Fin_AR_BizSource_Code " & _
                      "     INNER JOIN M_AR_Location D WITH (NOLOCK) ON A.Fin_AR_Location_Code = D.Fin_AR_Location_Code " & _
                      "     INNER JOIN M_AR_Department E WITH (NOLOCK) ON A.Fin_AR_Department_Code = E.Fin_AR_Department_Code " & _
                      "WHERE A.CompanyID = '" & gf_SQLQuote(gCompanyID) & "' AND Fin_AR_DoubleDeductNonTaxPD_Code = '" & gf_SQLQuote(sFinCode) & "'"

            dtsRecord = gf_ExecuteDataset(sSQLCmd)
            With dtsRecord
                If .Tables.Count > 0 Then
                    Dim dttTranx As DataTable

                    dttTranx = .Tables(0)
                    If dttTranx.Rows.Count > 0 Then
                        sFiscalYear = dttTranx.Rows(0).Item("FiscalYear")
                        sFiscalMonth = dttTranx.Rows(0).Item("FiscalMonth")
                        sCode = dttTranx.Rows(0).Item("Code")
                        sDescription = dttTranx.Rows(0).Item("Description")
                        sBizSource = dttTranx.Rows(0).Item("BizSource")
                        sLocation = dttTranx.Rows(0).Item("Location")
                        sDepartment = dttTranx.Rows(0).Item("Department")
                    End If
                    dttTranx = Nothing
                End If
            End With

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Loads one record by its key alone, with no company or year filter, and selects each lookup
    ''' by its code column through ReturnID. The amount goes into txtAmt. When no row matches, the
    ''' controls keep their current values and the result is still True.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, _
                                      ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                      ByRef cboItem As DrateTix.FMerge_LookUp, _
                                      ByRef cboBizSource As DrateTix.FMerge_LookUp, _
                                      ByRef cboLocation As DrateTix.FMerge_LookUp, _
                                      ByRef cboDepartment As DrateTix.FMerge_LookUp, _
                                      ByRef txtAmt As DrateTix.FMerge_NumberBox) As Boolean

        Dim sSQLCmd As String
        Dim dtsRecord As DataSet

        Try
            dtsRecord = New DataSet

            sSQLCmd = "SELECT FiscalMonth, Fin_AR_AccCode, Fin_AR_BizSource_Code, Fin_AR_Location_Code, Fin_AR_Department_Code, Amount FROM Trx_AR_DoubleDeductNonTaxPD WITH (NOLOCK) WHERE Fin_AR_DoubleDeductNonTaxPD_Code = '" & gf_SQLQuote(sFinCode) & "'"
            dtsRecord = gf_ExecuteDataset(sSQLCmd)

            With dtsRecord
                If .Tables.Count > 0 Then
                    Dim dttTranx As DataTable

                    dttTranx = .Tables(0)
                    If dttTranx.Rows.Count > 0 Then
                        cboPeriod.ReturnID(IsDBStrNull(dttTranx.Rows(0).Item("FiscalMonth")), "FiscalMonth")
                        cboItem.ReturnID(IsDBStrNull(dttTranx.Rows(0).Item("Fin_AR_AccCode")), "Fin_AR_AccCode")
                        cboBizSource.ReturnID(IsDBStrNull(dttTranx.Rows(0).Item("Fin_AR_BizSource_Code")), "Fin_AR_BizSource_Code")
                        cboLocation.ReturnID(IsDBStrNull(dttTranx.Rows(0).Item("Fin_AR_Location_Code")), "Fin_AR_Location_Code")
                        cboDepartment.ReturnID(IsDBStrNull(dttTranx.Rows(0).Item("Fin_AR_Department_Code")), "Fin_AR_Department_Code")
                        ' The amount is shown with the digits after the decimal point and any
                        ' group separators from the regional settings.
                        txtAmt.Text = FormatNumber(IsDBNumberNull(dttTranx.Rows(0).Item("Amount")))
                    End If
                    dttTranx = Nothing
                End If
            End With

            ' Set only after the table has been read, so the result is True both when a row was
            ' shown and when none matched.
            gf_RetrieveRecord = True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_RetrieveRecord = False

        End Try

    End Function

    ''' <summary>
    ''' Finds the key of the record matching the given month and the four lookup codes in the
    ''' current company and year, and returns it in sFinCode. For example, a match with code 42
    ''' leaves sFinCode as "42", which makes gf_SaveRecord update that record; no match leaves it
    ''' empty, which makes gf_SaveRecord insert.
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, ByRef sFiscalMonth As String, _
                                      ByRef cboItem As DrateTix.FMerge_LookUp, _
                                      ByRef cboBizSource As DrateTix.FMerge_LookUp, _
                                      ByRef cboLocation As DrateTix.FMerge_LookUp, _
                                      ByRef cboDepartment As DrateTix.FMerge_LookUp) As Boolean

        Dim sSQLCmd As String
        Dim dtsRecord As DataSet

        Try
            gf_RetrieveRecord = True
            dtsRecord = New DataSet
            ' Cleared before the query, so a failed search or an exception never leaves a key from
            ' an earlier call.
            sFinCode = ""

            sSQLCmd = "SELECT Fin_AR_DoubleDeductNonTaxPD_Code FROM Trx_AR_DoubleDeductNonTaxPD WITH (NOLOCK) WHERE CompanyID = '" & gf_SQLQuote(gCompanyID) & "' AND FiscalYear = '" & gf_SQLQuote(gCurrentYear) & "' AND " & _
                      "      FiscalMonth = '" & gf_SQLQuote(sFiscalMonth) & "' AND Fin_AR_AccCode = '" & gf_SQLQuote(cboItem.Text("Fin_AR_AccCode")) & "' AND " & _
                      "      Fin_AR_BizSource_Code = '" & gf_SQLQuote(cboBizSource.Text("Fin_AR_BizSource_Code")) & "' AND " & _
                      "      Fin_AR_Location_Code = '" & gf_SQLQuote(cboLocation.Text("Fin_AR_Location_Code")) & "' AND " & _
                      "      Fin_AR_Department_Code = '" & gf_SQLQuote(cboDepartment.Text("Fin_AR_Department_Code")) & "'"
            dtsRecord = gf_ExecuteDataset(sSQLCmd)

            With dtsRecord
                If .Tables.Count > 0 Then
                    Dim dttTranx As DataTable

                    dttTranx = .Tables(0)
                    If dttTranx.Rows.Count > 0 Then
                        ' Only the first row is used; the integer key is converted to its string
                        ' form by the assignment.
                        sFinCode = dttTranx.Rows(0).Item("Fin_AR_DoubleDeductNonTaxPD_Code")
                    End If
                    dttTranx = Nothing
                End If
            End With

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_RetrieveRecord = False
        End Try

    End Function

    ''' <summary>
    ''' Chooses between the save and delete permission checks for the "MultiIncomeExp" form and the
    ''' current UserGroupId, based on blnIsSave. An exception counts as no permission.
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
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False
        End Try

    End Function

    ''' <summary>
    ''' Doubles each single quote so a value stays inside its quoted SQL literal; for example, it's
    ''' becomes it''s. Every concatenated query in this class passes its values through here.
    ''' </summary>
    Private Function gf_SQLQuote(ByVal sValue As String) As String

        Return Replace(sValue, "'", "''")

    End Function

    Public Overrides Function gf_Validate() As Boolean

    End Function

    Public Overrides Function gf_IntializeForm() As Boolean

    End Function

    Public Overrides Function gf_RetrieveRecord() As System.Data.DataSet

    End Function

    Public Overrides Function gf_SaveRecord() As Boolean

    End Function

    Public Overrides Function gf_DeleteRecord() As Boolean

    End Function


#End Region

End Class
