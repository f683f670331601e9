' Maintains fiscal years and their monthly periods for the current company (gCompanyID): it lists
' the company's years, loads one year with its periods, checks the form's dates against the period
' grid, saves the year and rebuilds its quarter and period rows, and deletes them. Each overload
' receives the form late-bound as Object and works directly on controls such as dgFiscalYear,
' dgMonth, txtFiscalYear, dtStartDate and dtEndDate. gf_RetrieveRecord fills dgMonth, whose first
' and last rows gf_Validate compares with the date pickers and whose cells gf_SaveRecord writes
' back by position. Saving and deleting first write an audit entry and stop without touching the
' data if that call returns False.
Imports System.data.SqlClient
Imports FinDefTax.clsConnection
Public Class clsPeriod

    Inherits clsData

    ''' <summary>
    ''' The parameterless overrides have empty bodies, so they return the default False (or Nothing
    ''' below); callers use the Overloads versions further down, which take the form.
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

    ''' <summary>
    ''' retrieve data to form
    ''' </summary>
    ''' <param name="inForm">an instance of form</param>
    Public Overloads Function gf_IntializeForm(ByRef inForm As Object) As Boolean
        ' Declare variables
        Dim dsYear As DataSet

        ' Loads every year of the current company into dgFiscalYear and resets the form for
        ' entering a new year.
        Try
            ' Get Year data
            dsYear = gf_ExecuteDataset("Select * From M_Year Where CompanyID = '" & Replace(gCompanyID, "'", "''") & "'")

            ' Bind data into data grid
            inForm.dgFiscalYear.DataSource = dsYear.Tables(0)
            ' Refresh data view
            inForm.dgFiscalYear.Refresh()
            ' Declare column width
            With inForm.dgFiscalYear
                .Columns("FiscalYear").HeaderText = "Year"
                .Columns("StartDate").HeaderText = "Start Date"
                .Columns("EndDate").HeaderText = "End Date"
                ' CompanyID is hidden because the query already limits every row to the one
                ' company.
                .Columns("CompanyID").Visible = False
            End With
            dsYear.Dispose()

            ' Clear all previous column and row of data grid
            If inForm.dgMonth.Columns.Count > 0 Then
                ' Periods left over from a previously viewed year are cleared; gf_SaveRecord
                ' rebuilds periods only when dgMonth has rows, so a fresh year starts with none.
                inForm.dgMonth.Columns.Clear()
            End If
            If inForm.dgMonth.Rows.Count > 0 Then
                inForm.dgMonth.Rows.Clear()
            End If

            ' Cannot modify in primary key field when update
            inForm.txtFiscalYear.Enabled = True
            ' Disable New tool bar button
            inForm.NewToolStripButton.Enabled = False

        Catch ex As Exception
            ' Any failure, such as a missing grid column, is passed to the shared error handler
            ' instead of being thrown to the caller.
            gclsError.gf_ErrorHandler(ex)
        End Try
    End Function

    ''' <summary>
    ''' delete value from fields and update database
    ''' </summary>
    ''' <param name="sFiscalYear">the current FiscalYear</param>
    Public Overloads Function gf_DeleteRecord(ByRef sFiscalYear As String, ByRef sFormName As String) As Boolean
        'Declare variables
        Dim pFiscalYear As SqlParameter
        Dim pCompanyID As SqlParameter
        Dim sStoredSQL As String

        ' Removes a fiscal year for the current company together with its periods and quarters.
        Try
            'Init a new parameter
            pFiscalYear = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            pCompanyID = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)

            ' Init from values
            pFiscalYear.Value = sFiscalYear
            pCompanyID.Value = gCompanyID
            'Add information into Audittrial table
            If clsExtended.gf_AuditTrialInsert(sFormName, "", "", "", "", "", "", "", "", "", gCurrentYear, "", "", "Delete", False) = False Then
                ' If the audit entry cannot be written, the function leaves before any delete
                ' runs.
                Exit Function
            End If

            ' Periods and quarters are deleted before the year row itself, so no child rows are
            ' left pointing at a removed year.
            sStoredSQL = "Finproc_M_PeriodDelete"
            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sStoredSQL, pFiscalYear, pCompanyID)

            sStoredSQL = "Finproc_M_QuaterDelete"
            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sStoredSQL, pFiscalYear, pCompanyID)

            sStoredSQL = "Finproc_M_YearDelete"
            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sStoredSQL, pCompanyID, pFiscalYear)

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
        End Try
    End Function


    ''' <summary>
    ''' save data to database
    ''' </summary>
    ''' <param name="inForm">an instance of form</param>
    ''' <param name="sFiscalYear">actual financial year</param>
    Public Overloads Function gf_SaveRecord(ByRef inForm As Object, ByRef sFiscalYear As String) As Boolean
        'Declare variables
        Dim dsYear As DataSet
        Dim pFiscalYear As SqlParameter
        Dim pCompanyID As SqlParameter
        Dim pFromDate As SqlParameter
        Dim pToDate As SqlParameter
        Dim pQuater As SqlParameter
        Dim pMonth As SqlParameter
        Dim sSQL As String
        Dim sStoredSQL As String
        Dim sOption As String
        Dim sReason As String
        Dim i As Integer

        ' Inserts or updates the year row, then, when the grid holds periods, replaces all of that
        ' year's quarters and periods with one quarter and the grid rows.
        Try
            sOption = ""
            sReason = ""
            sSQL = ""

            'Init new parameter
            pFiscalYear = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            pCompanyID = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            pFromDate = New SqlParameter("@StartDate", SqlDbType.DateTime, 20)
            pToDate = New SqlParameter("@EndDate", SqlDbType.DateTime, 20)
            pQuater = New SqlParameter("@Quater", SqlDbType.NVarChar, 20)
            ' FiscalMonth allows two characters, enough for period numbers up to "12" or beyond,
            ' but not three digits.
            pMonth = New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 2)
            ' Check if actual Year exist or not
            dsYear = gf_ExecuteDataset("Select * From M_Year Where CompanyID ='" & Replace(gCompanyID, "'", "''") & "' AND FiscalYear ='" & Replace(sFiscalYear, "'", "''") & "'")
            ' An existing row for this company and year selects the update procedure; otherwise
            ' the insert procedure is used and the audit entry records "Insert", while an update
            ' leaves the option blank.
            If dsYear.Tables(0).Rows.Count > 0 Then
                sStoredSQL = "Finproc_M_YearUpdate"
            Else
                sStoredSQL = "Finproc_M_YearInsert"
                sOption = "Insert"
            End If ' INSERT OR UPDATE

            ' Init from values
            pFiscalYear.Value = sFiscalYear
            pCompanyID.Value = gCompanyID
            pFromDate.Value = CType(inForm.dtStartDate, DateTimePicker).Value
            pToDate.Value = CType(inForm.dtEndDate, DateTimePicker).Value
            'Add information into Audittrial table
            If clsExtended.gf_AuditTrialInsert(inForm.Name, "", "", "", "", "", "", "", _
                                 "", "", CType(pFiscalYear.Value, String), "", sReason, sOption, False) = False Then
                ' A failed audit write ends the save before any database change.
                Exit Function
            End If

            ' Update/Insert values into M_Year table
            gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sStoredSQL, _
                                      pCompanyID, pFiscalYear, _
                                      pFromDate, pToDate, Nothing)

            ' With an empty period grid only the year row is written, and the year's existing
            ' quarters and periods stay as they were.
            If CType(inForm.dgMonth, DataGridView).RowCount > 0 Then
                ' Delete old link from Month to Year
                sStoredSQL = "Finproc_M_PeriodDelete"
                pFiscalYear.Value = sFiscalYear
                pCompanyID.Value = gCompanyID
                gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sStoredSQL, _
                                          pFiscalYear, pCompanyID)

                ' Delete old link from Quater to Year
                sStoredSQL = "Finproc_M_QuaterDelete"
                pFiscalYear.Value = sFiscalYear
                pCompanyID.Value = gCompanyID
                gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sStoredSQL, _
                                          pFiscalYear, pCompanyID)

                ' Insert first values into M_Quater table
                sStoredSQL = "Finproc_M_QuaterInsert"
                ' Init from values
                pQuater.Value = 1
                pFromDate.Value = CType(inForm.dtStartDate, DateTimePicker).Value
                pToDate.Value = CType(inForm.dtEndDate, DateTimePicker).Value

                gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sStoredSQL, _
                                      pFiscalYear, pCompanyID, pQuater, pFromDate, pToDate)

                With inForm.dgMonth
                    ' Insert data into M_Month table
                    sStoredSQL = "Finproc_M_PeriodInsert"
                    ' Cells are read by position and match the column order of the period query in
                    ' gf_RetrieveRecord: 0 FiscalYear, 1 CompanyID, 2 FiscalMonth, 3 StartDate, 4
                    ' EndDate, 5 Quater; the year and company always come from the parameters, not
                    ' from the grid.
                    For i = 0 To .RowCount - 1
                        ' Init from values
                        pMonth.Value = .Rows(i).Cells(2).Value
                        pFromDate.Value = .Rows(i).Cells(3).Value
                        pToDate.Value = .Rows(i).Cells(4).Value
                        pQuater.Value = .Rows(i).Cells(5).Value

                        gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sStoredSQL, _
                                                  pFiscalYear, pCompanyID, pQuater, pFromDate, pToDate, pMonth)

                    Next
                End With
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
        End Try
    End Function


    ''' <summary>
    ''' retrieve record from database
    ''' </summary>
    ''' <param name="inForm">an instance of form</param>
    ''' <param name="sFiscalYear">the actual FiscalYear</param>
    Public Overloads Function gf_RetrieveRecord(ByRef inForm As Object, ByRef sFiscalYear As String) As Boolean
        'Declare variables
        Dim dsYear As DataSet
        Dim sSQL As String
        Dim drRecord As DataRow
        Dim table As DataTable
        Dim isValidate As Boolean
        ' Loads one year into the form, binds its periods to dgMonth, and allows editing only when
        ' no later year exists for the company.
        Try
            ' Get year data from database
            sSQL = "SELECT * FROM M_Year WHERE FiscalYear= '" & Replace(sFiscalYear, "'", "''") & "' AND CompanyID = '" & Replace(gCompanyID, "'", "''") & "'"

            ' When no row matches, the text box and pickers keep their current values.
            dsYear = gf_ExecuteDataset(sSQL)
            ' Update fields
            If dsYear.Tables(0).Rows.Count > 0 Then
                ' Get first row
                drRecord = dsYear.Tables(0).Rows(0)

                ' Update fields
                inForm.txtFiscalYear.Text = CStr(drRecord("FiscalYear"))
                inForm.dtStartDate.Value = CDate(drRecord("StartDate"))
                inForm.dtEndDate.Value = CDate(drRecord("EndDate"))

                ' Primary keys cannot modify data
                inForm.txtFiscalYear.Enabled = False

                ' Release row
                drRecord = Nothing
            End If

            dsYear.Dispose()

            'Retrieve data to mppMonth
            sSQL = "Select FiscalYear, CompanyID, FiscalMonth, StartDate, EndDate, Quater From M_Period" _
            & " Where CompanyID = '" & Replace(gCompanyID, "'", "''") & "'" _
            & " AND FiscalYear= '" & Replace(sFiscalYear, "'", "''") & "'" _
            & " Order by CAST(FiscalMonth AS int)"

            dsYear = gf_ExecuteDataset(sSQL)

            ' Bind data into data grid
            inForm.dgMonth.DataSource = dsYear.Tables(0)
            ' Refresh data view
            inForm.dgMonth.Refresh()
            ' Declare column width
            With inForm.dgMonth
                .Columns("FiscalMonth").HeaderText = "Period"
                .Columns("StartDate").HeaderText = "Start Date"
                .Columns("EndDate").HeaderText = "End Date"
                .Columns("CompanyID").Visible = False
                .Columns("FiscalYear").Visible = False
                .Columns("Quater").Visible = False
            End With

            'Check last year
            isValidate = False
            ' Looks for any year of the same company that starts after this one; if this year is
            ' not stored, the subquery yields NULL, no row matches, and the year counts as the
            ' latest.
            sSQL = "SELECT * FROM M_Year WITH (NOLOCK) WHERE CompanyID = '" + Replace(gCompanyID, "'", "''") + "' AND " + _
                   "      StartDate > (SELECT " + _
                   "StartDate FROM M_Year WITH (NOLOCK)" + _
                   "                    WHERE CompanyID = '" + Replace(gCompanyID, "'", "''") + "' AND FiscalYear= '" & Replace(sFiscalYear, "'", "''") & "')"

            dsYear.Dispose()
            dsYear = gf_ExecuteDataset(sSQL)
            With dsYear
                If .Tables.Count > 0 Then
                    table = .Tables(0)
                    If table.Rows.Count = 0 Then
                        isValidate = True
                    End If

                    table = Nothing
                End If
            End With

            ' The start date is locked for every loaded year; only the end date may change, and
            ' only on the latest year.
            inForm.dtStartDate.Enabled = False

            ' For an earlier year, the end date and the save button are removed, so only the most
            ' recent year can be saved again.
            If isValidate = False Then
                ' disable end date
                inForm.dtEndDate.Enabled = False
                ' disable save button
                inForm.SaveToolStripButton.Visible = False
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
        End Try
    End Function


    ''' <summary>
    ''' check data before save
    ''' </summary>
    ''' <param name="inForm">an instance of form</param>
    ''' <returns>True if success and vice versa</returns>
    Public Overloads Function gf_Validate(ByRef inForm As Object) As Boolean
        Dim dToDate As Date
        ' Returns False and marks the offending control on the first failed check; later checks
        ' are skipped.
        Try
            'Clear all error message
            mdiMain.ErrorProvider.Clear()

            ' Set default value
            gf_Validate = True

            ' Check validate of Fiscal Year
            If inForm.txtFiscalYear.Text = "" Then
                mdiMain.ErrorProvider.SetError(inForm.txtFiscalYear, clsError.resourcesError.GetString("BlankFinancialYear"))
                gf_Validate = False
                Exit Function
            End If

            ' Check date
            If CType(inForm.dtStartDate, DateTimePicker).Value >= CType(inForm.dtEndDate, DateTimePicker).Value Then
                mdiMain.ErrorProvider.SetError(inForm.dtEndDate, clsError.resourcesError.GetString("InvalidEndDate"))
                dToDate = DateAdd("d", -1, CType(inForm.dtStartDate, DateTimePicker).Value)
                CType(inForm.dtEndDate, DateTimePicker).Value = DateAdd("m", 3, dToDate)
                gf_Validate = False
                Exit Function
            End If

            ' The first period must begin exactly on the picker's start date, time included, since
            ' DateTimePicker.Value carries a time part.
            If CDate(CType(inForm.dgMonth, DataGridView).Rows(0).Cells(3).Value) <> CType(inForm.dtStartDate, DateTimePicker).Value Then
                mdiMain.ErrorProvider.SetError(inForm.btnNewQuater, clsError.resourcesError.GetString("InvalidPeriod"))
                gf_Validate = False
                Exit Function
            End If
            ' The last period must end exactly on the picker's end date, so the periods cover the
            ' whole year from end to end.
            If Not CDate(CType(inForm.dgMonth, DataGridView).Rows(inForm.dgMonth.Rows.Count - 1).Cells(4).Value) = CType(inForm.dtEndDate, DateTimePicker).Value Then
                mdiMain.ErrorProvider.SetError(inForm.btnNewQuater, clsError.resourcesError.GetString("InvalidPeriod"))
                gf_Validate = False
                Exit Function
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Function
    ''' <summary>
    ''' Checks the current user group's right on the "FinancialYear" form: save rights when
    ''' blnIsSave is True, delete rights otherwise.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean
        Try
            ' Both branches return their own result, so this True is overridden unless an
            ' exception occurs first.
            gf_ValidateUserSecurities = True

            If blnIsSave Then
                Return gf_ValidateAllowSaveForm("FinancialYear", UserGroupId)
            Else
                Return gf_ValidateAllowDeleteForm("FinancialYear", UserGroupId)
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            ' Any error while checking the rights counts as no permission.
            Return False
        End Try
    End Function
End Class
