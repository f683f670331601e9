' Runs a year-end rollover for the current company from a wizard form. Form setup proposes the
' next fiscal year's dates, and default tax bands and rates, from the last stored period of the
' current year. Validation checks the rates, that no other network session is active, and that the
' target year does not exist yet. Processing then writes an optional XML backup and inserts the
' year, quarter and month rows. It runs the year-end summary procedure, switches the global
' gCurrentYear, shows the finish panel and writes an audit entry. ProcessYearEnd does not call any
' of the validation methods itself.
Imports FinReports
Imports FinSetting
Imports FinTx
Imports FinAudit
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports FMergeControl
''' <summary>
''' Business logic behind the T_YearEnd wizard form; the methods that take the form read its
''' controls directly rather than a separate data object.
''' </summary>
Public Class clsYearEnd
    Inherits clsData
    Public pclsWizard As New FMergeWizard.clsNewCompanyWizard
    ''' <summary>
    ''' These base-class overrides have empty bodies; the form-specific work is in the overloads
    ''' below that take a T_YearEnd.
    ''' </summary>
    Overrides Function gf_DeleteRecord() As Boolean

    End Function

    Overrides Function gf_IntializeForm() As Boolean

    End Function

    Overrides Function gf_RetrieveRecord() As DataSet

    End Function

    Overrides Function gf_SaveRecord() As Boolean

    End Function

    Overrides Function gf_Validate() As Boolean

    End Function


    ''' <summary>
    ''' Fills the wizard with a proposed new fiscal year starting the day after the current year's
    ''' last period ends, plus default tax inputs.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef inForm As T_YearEnd) As Boolean
        Dim DataSetPeriod As DataSet
        Dim ex As Exception
        Dim sSQL As String
        Try
            inForm.txtLocation.Text = Application.StartupPath & "\Export"
            ' FiscalMonth is cast to int so month "10" ranks above "2"; as text it would not, and
            ' the wrong month's end date would be chosen.
            sSQL = "SELECT EndDate FROM M_Period WHERE CompanyID='" & Replace(gCompanyID, "'", "''") & "' AND FiscalYear='" & Replace(gCurrentYear, "'", "''") & "' AND FiscalMonth= (SELECT max(cast(fiscalmonth as int)) FROM M_Period WHERE CompanyID='" & Replace(gCompanyID, "'", "''") & "' AND FiscalYear='" & Replace(gCurrentYear, "'", "''") & "')"
            DataSetPeriod = clsConnection.gf_ExecuteDataset(sSQL)
            ' With no period rows for the current year, the year text box and date pickers keep
            ' whatever values they already hold.
            If DataSetPeriod.Tables(0).Rows.Count > 0 Then
                ' The new year's label is the calendar year of the old end date plus one year,
                ' e.g. an old end of 30 Jun 2023 gives "2024", start 1 Jul 2023, end 30 Jun 2024.
                inForm.txtFiscalYear.Text = CStr(DateAdd(DateInterval.Year, 1, DataSetPeriod.Tables(0).Rows(0)("EndDate")).Year)
                inForm.dtpStartDate.Value = DateAdd(DateInterval.Day, 1, DataSetPeriod.Tables(0).Rows(0)("EndDate"))
                inForm.dtpEndDate.Value = DateAdd(DateInterval.Year, 1, DataSetPeriod.Tables(0).Rows(0)("EndDate"))
            End If
            mdiMain.ErrorProvider.Clear()
            ' Default band: income from 0 to 500000.00 at 24.00%, above 500000.00 also at 24.00%;
            ' the three 70.00 fields are further percentages checked later by gf_Validate.
            inForm.txtFrmChargeableIncome.Text = CDbl(0)
            inForm.txtToChargeableIncome.Text = "500000.00"
            inForm.txtFromTaxRate.Text = "24.00"
            inForm.txtAboveChargeableIncome.Text = "500000.00"
            inForm.txtAboveTaxRate.Text = "24.00"
            inForm.txtAverageTaxRate.Text = "24.00"
            inForm.txtITASI.Text = "70.00"
            inForm.txtRestrictRASI.Text = "70.00"
            inForm.txtIAA.Text = "70.00"
            mdiMain.ErrorProvider.Clear()
        Catch ex
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Function

    ''' <summary>
    ''' Performs the rollover in a fixed order: backup, new period rows, summary procedure, switch
    ''' of the current year, finish panel, audit entry.
    ''' </summary>
    Public Function ProcessYearEnd(ByRef inForm As T_YearEnd) As Boolean
        Dim sProcStoreProcedure As String
        Dim intLoop As Integer
        Dim sqlParamCompany As SqlParameter
        Dim sqlParamFY As SqlParameter
        Dim sqlParamNewFY As SqlParameter
        Dim sqlParamFromCIncome As SqlParameter
        Dim sqlParamToCIncome As SqlParameter
        Dim sqlParamFromTaxRate As SqlParameter
        Dim sqlParamAboveCIncome As SqlParameter
        Dim sqlParamAboveTaxRate As SqlParameter
        Dim sqlParamAverageTaxRate As SqlParameter
        Dim sqlParamrAASI As SqlParameter
        Dim sqlParamitaSI As SqlParameter
        Dim sqlParamiaA As SqlParameter
        Dim ex As Exception
        Dim lRetVal As Boolean

        Try
            sqlParamCompany = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            sqlParamFY = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            sqlParamNewFY = New SqlParameter("@NewFiscalYear", SqlDbType.NVarChar, 20)
            sqlParamFromCIncome = New SqlParameter("@FromChargeableIncome", SqlDbType.Float)
            sqlParamToCIncome = New SqlParameter("@ToChargeableIncome", SqlDbType.Float)
            sqlParamFromTaxRate = New SqlParameter("@FromTaxRate", SqlDbType.Float)
            sqlParamAboveCIncome = New SqlParameter("@AboveChargeableIncome", SqlDbType.Float)
            sqlParamAboveTaxRate = New SqlParameter("@AboveTaxRate", SqlDbType.Float)
            sqlParamAverageTaxRate = New SqlParameter("@AverageTaxRate", SqlDbType.Float)
            sqlParamrAASI = New SqlParameter("@RA", SqlDbType.Float)
            sqlParamitaSI = New SqlParameter("@ITA", SqlDbType.Float)
            sqlParamiaA = New SqlParameter("@IAA", SqlDbType.Float)

            ' The backup runs before any new rows are written, so it holds the data as it was
            ' before the rollover.
            If inForm.chkBackup.Checked Then
                BackupDatabase(inForm.txtLocation.Text)
            End If

            ' CreateSystemPeriod handles its own exceptions, so the summary procedure below runs
            ' whether or not the period inserts succeeded.
            CreateSystemPeriod(inForm.txtFiscalYear, inForm.dtpStartDate, inForm.dtpEndDate, gCompanyID)

            sqlParamNewFY.Value = inForm.txtFiscalYear.Text
            sProcStoreProcedure = "Finproc_YearEnd_Summary"
            sqlParamCompany.Value = gCompanyID
            ' The old year is captured here before gCurrentYear is reassigned further down, so
            ' both the summary procedure and the audit entry see the year being closed.
            sqlParamFY.Value = gCurrentYear
            ' The rate and income values are assigned as text to Float parameters; the conversion
            ' happens when the command executes, so non-numeric text fails there and lands in the
            ' Catch.
            sqlParamFromCIncome.Value = inForm.txtFrmChargeableIncome.Text
            sqlParamToCIncome.Value = inForm.txtToChargeableIncome.Text
            sqlParamFromTaxRate.Value = inForm.txtFromTaxRate.Text
            sqlParamAboveCIncome.Value = inForm.txtAboveChargeableIncome.Text
            sqlParamAboveTaxRate.Value = inForm.txtAboveTaxRate.Text
            sqlParamAverageTaxRate.Value = inForm.txtAverageTaxRate.Text
            sqlParamrAASI.Value = inForm.txtRestrictRASI.Text
            sqlParamitaSI.Value = inForm.txtITASI.Text
            sqlParamiaA.Value = inForm.txtIAA.Text
            ' Moves the bar through 0 to 50 before the long-running procedure call, then jumps it
            ' to Maximum once the call returns.
            For intLoop = 0 To 50
                inForm.ProgressBar.Value = intLoop
            Next
            clsConnection.gf_ExecuteStoredProcedure(4, sProcStoreProcedure, sqlParamCompany, sqlParamFY, sqlParamNewFY, sqlParamFromCIncome, sqlParamToCIncome, sqlParamFromTaxRate, sqlParamAboveCIncome, _
                                                    sqlParamAboveTaxRate, sqlParamAverageTaxRate, sqlParamrAASI, sqlParamitaSI, sqlParamiaA)
            inForm.ProgressBar.Value = inForm.ProgressBar.Maximum
            ' The Yes option makes the newly created year current; otherwise the year chosen in
            ' cmbFinYear becomes current.
            If inForm.rbtnYes.Checked = True Then
                gCurrentYear = inForm.txtFiscalYear.Text
            Else
                gCurrentYear = inForm.cmbFinYear.SelectedValue
            End If
            ' Hides every wizard panel, including the finish panel, then shows the finish panel
            ' alone, filling the form.
            WizardInvisible(inForm)
            With inForm.grpbFinish
                .Visible = True
                .Dock = DockStyle.Fill
                .BackColor = Color.Transparent
            End With

            ' Records the old year and the new year in the audit trail under this form's name, as
            ' a "Process" action.
            lRetVal = clsExtended.gf_AuditTrialInsert(inForm.Name, sqlParamFY.Value, sqlParamNewFY.Value, "", "", _
                "", "", "", "", "", sqlParamFY.Value, _
                "", "", "Process", False)


            ' A failed audit insert returns False without the success message, even though the
            ' rollover itself has already been committed.
            If lRetVal = False Then
                Return False
            End If

            gclsError.gf_ErrorHandler("ProcessSuccess", MessageBoxButtons.OK, MessageBoxIcon.Information, True)
            Return True
        Catch ex
            ' On an exception the error is reported and the function falls through, returning the
            ' default False.
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Function

    ''' <summary>
    ''' Checks the six percentage fields and the band order, setting an ErrorProvider message on
    ''' each bad control; it keeps going after a failure so that every error shows at once.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef inForm As T_YearEnd) As Boolean
        Dim ex As Exception
        Try
            mdiMain.ErrorProvider.Clear()
            gf_Validate = True
            ' Text is compared with numbers through late-bound conversion: each rate must lie
            ' between 0 and 100 inclusive, and non-numeric text throws into the Catch.
            If inForm.txtFromTaxRate.Text < 0 Or inForm.txtFromTaxRate.Text > 100 Then
                mdiMain.ErrorProvider.SetError(inForm.txtFromTaxRate, clsError.resourcesError.GetString("PercentErr"))
                gf_Validate = False
            End If
            If inForm.txtAverageTaxRate.Text < 0 Or inForm.txtAverageTaxRate.Text > 100 Then
                mdiMain.ErrorProvider.SetError(inForm.txtAverageTaxRate, clsError.resourcesError.GetString("PercentErr"))
                gf_Validate = False
            End If
            If inForm.txtAboveTaxRate.Text < 0 Or inForm.txtAboveTaxRate.Text > 100 Then
                mdiMain.ErrorProvider.SetError(inForm.txtAboveTaxRate, clsError.resourcesError.GetString("PercentErr"))
                gf_Validate = False
            End If
            If inForm.txtRestrictRASI.Text < 0 Or inForm.txtRestrictRASI.Text > 100 Then
                mdiMain.ErrorProvider.SetError(inForm.txtRestrictRASI, clsError.resourcesError.GetString("PercentErr"))
                gf_Validate = False
            End If
            If inForm.txtITASI.Text < 0 Or inForm.txtITASI.Text > 100 Then
                mdiMain.ErrorProvider.SetError(inForm.txtITASI, clsError.resourcesError.GetString("PercentErr"))
                gf_Validate = False
            End If
            If inForm.txtIAA.Text < 0 Or inForm.txtIAA.Text > 100 Then
                mdiMain.ErrorProvider.SetError(inForm.txtIAA, clsError.resourcesError.GetString("PercentErr"))
                gf_Validate = False
            End If
            ' The lower-band rate may not exceed the upper-band rate: 24 against 24 passes, 25
            ' against 24 fails. Because ErrorProvider keeps one message per control, this message
            ' replaces any range error already set on txtFromTaxRate.
            If CDbl(inForm.txtFromTaxRate.Text) > CDbl(inForm.txtAboveTaxRate.Text) Then
                mdiMain.ErrorProvider.SetError(inForm.txtFromTaxRate, clsError.resourcesError.GetString("InvalidTaxRate"))
                gf_Validate = False
            End If

        Catch ex
            gclsError.gf_ErrorHandler(ex, True)
            gf_Validate = False
        End Try

    End Function

    ''' <summary>
    ''' Blocks the year-end while any other session, meaning a different login key with a non-zero
    ''' company, is recorded in M_SystemNetwork.
    ''' </summary>
    Public Function gf_ValidateSystemNetwork(ByRef inForm As T_YearEnd) As Boolean

        Dim sSql As String
        Dim dsValidate As New DataSet
        Dim dtValidate As DataTable
        Dim iCount As Integer
        Dim ex As Exception
        Dim sLoginKey As String
        Try
            mdiMain.ErrorProvider.Clear()
            gf_ValidateSystemNetwork = True

            iCount = 0

            sLoginKey = gActivationKey
            sLoginKey = sLoginKey.Replace("'", "''")
            ' NOLOCK reads without waiting on locks held by other sessions.
            sSql = "SELECT COUNT(*) FROM M_SystemNetwork WITH (NOLOCK) WHERE LogInKey <> '" + sLoginKey + "' AND ISNULL(CompanyID,0) <> 0"

            dsValidate = clsConnection.gf_ExecuteDataset(sSql)

            With dsValidate
                If .Tables.Count > 0 Then
                    dtValidate = .Tables(0)
                    ' COUNT(*) always returns exactly one row, so Rows(0) exists whenever a table
                    ' came back.
                    iCount = dtValidate.Rows(0).Item(0)
                    dtValidate = Nothing
                End If
            End With

            ' A single other session is enough to stop the process; the warning is shown before
            ' returning False.
            If iCount <> 0 Then
                gclsError.gf_ErrorHandler("YearEndCantPerform", MessageBoxButtons.OK, MessageBoxIcon.Warning, True)
                Return False
            End If

        Catch ex
            ' Any exception counts as a failed check and returns False without showing a message.
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Returns True when no M_Period row exists yet for this company and the typed fiscal year;
    ''' otherwise it flags the year box. It has no Try, so query errors go to the caller.
    ''' </summary>
    Public Function CheckExistingYear(ByRef inForm As T_YearEnd)
        Dim sSQL As String
        Dim dsYear As New DataSet
        Dim dtYear As DataTable

        CheckExistingYear = True
        sSQL = "SELECT FiscalYear FROM M_Period WHERE CompanyID='" & Replace(gCompanyID, "'", "''") & "' and FiscalYear='" & Replace(inForm.txtFiscalYear.Text, "'", "''") & "' "

        dsYear = clsConnection.gf_ExecuteDataset(sSQL)

        dtYear = dsYear.Tables(0)

        If dtYear.Rows.Count > 0 Then
            mdiMain.ErrorProvider.SetError(inForm.txtFiscalYear, clsError.resourcesError.GetString("InvalidYear"))
            CheckExistingYear = False
        End If

        dtYear = Nothing

    End Function

    ''' <summary>
    ''' Exports data into a DataSet and writes it, schema included, as an XML file named
    ''' company-year-yyyyMMddHHmm.xml.
    ''' </summary>
    Private Sub BackupDatabase(ByRef sLocation As String)
        Dim objExport As clsExport
        Dim DSSample As DataSet
        Dim sBackupPath As String


        Try
            objExport = New clsExport
            DSSample = New DataSet
            sBackupPath = "\Export"
            ' Nothing is written when the check on the chosen folder returns False.
            If objExport.CheckFolderExists(sLocation) Then

                objExport.gs_ExportData(Nothing, DSSample)
                ' The default location already ends in \Export and is used as is; any other
                ' location gets an \Export subfolder, which is passed through CheckFolderExists
                ' first.
                If sLocation = Application.StartupPath & "\Export" Then
                    DSSample.WriteXml(sLocation & "\" & gCompanyName & "-" & gCurrentYear & "-" & System.DateTime.Now.ToString("yyyyMMddHHmm") & ".xml", XmlWriteMode.WriteSchema)
                Else
                    objExport.CheckFolderExists(sLocation & sBackupPath)
                    DSSample.WriteXml(sLocation & sBackupPath & "\" & gCompanyName & "-" & gCurrentYear & "-" & System.DateTime.Now.ToString("yyyyMMddHHmm") & ".xml", XmlWriteMode.WriteSchema)
                End If
            End If
        Catch ex As Exception
            ' Errors are reported but not rethrown, so ProcessYearEnd goes on with the rollover
            ' after a failed backup.
            gclsError.gf_ErrorHandler(ex, True)
        End Try


    End Sub

    ''' <summary>
    ''' Inserts the year row, one quarter "1" spanning the whole range, then one period per month.
    ''' </summary>
    Private Sub CreateSystemPeriod(ByRef Year As FMerge_TextboxThm, ByRef StartDate As FMerge_DatePickerThm, ByRef EndDate As FMerge_DatePickerThm, ByVal sCompanyID As String)
        Dim i As Integer
        Dim iPeriods As Integer
        Dim sbegin As Date
        Dim sEnd As Date
        Dim sdat As Date

        Dim iPeriod As Integer
        Dim tdate As Date
        Dim ex As Exception

        Try

            SaveFinancialYear(Year.Text, sCompanyID, StartDate.Value, EndDate.Value)
            sbegin = StartDate.Value
            sEnd = EndDate.Value
            SaveFinancialQuater("1", Year.Text, sCompanyID, sbegin, sEnd)

            i = 0
            ' DateDiff counts month boundaries crossed: 1 Jan 2024 to 31 Dec 2024 gives 11, so the
            ' loop branch is taken, while a start and end in the same calendar month give 0.
            iPeriods = DateDiff(DateInterval.Month, sbegin, sEnd)
            If iPeriods = 0 Then
                ' For a single-month range the period's FiscalMonth is the calendar month number,
                ' whereas the loop numbers its periods 1, 2, 3 and so on.
                SaveFinancialPeriod(CStr(sbegin.Month), "1", Year.Text, sCompanyID, sbegin, sEnd)
            Else
                Do While True
                    i += 1
                    ' Each period starts i-1 months after the start date and ends the day before
                    ' the next month. With a 15 Mar start, period 1 runs 15 Mar to 14 Apr.
                    sdat = DateAdd(DateInterval.Month, i - 1, sbegin)
                    iPeriod = i
                    tdate = DateAdd(DateInterval.Month, 1, sdat)
                    tdate = DateAdd(DateInterval.Day, -1, tdate)
                    ' The last period is clipped to the end date, and the loop stops once a period
                    ' reaches it. A 1 Jan to 31 Dec range yields 12 periods, the 12th running 1
                    ' Dec to 31 Dec.
                    If tdate > sEnd Then
                        tdate = sEnd
                    End If

                    SaveFinancialPeriod(iPeriod, "1", Year.Text, sCompanyID, sdat, tdate)
                    If tdate >= sEnd Then Exit Do
                Loop
            End If

        Catch ex
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts the fiscal year row with its start and end dates through Finproc_M_YearInsert.
    ''' </summary>
    Private Sub SaveFinancialYear(ByVal FiscalYear As String, ByVal CoId As String, ByVal StartDate As Date, ByVal EndDate As Date)
        Dim sSp As String
        Dim sParamFiscalYear As New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
        Dim sParamCompanyID As New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
        Dim sParamStartDate As New SqlParameter("@StartDate", SqlDbType.DateTime, 20)
        Dim sParamEndDate As New SqlParameter("@EndDate", SqlDbType.DateTime, 20)

        sSp = "Finproc_M_YearInsert"
        sParamFiscalYear.Value = FiscalYear
        sParamCompanyID.Value = CoId
        sParamStartDate.Value = StartDate
        sParamEndDate.Value = EndDate
        clsConnection.gf_ExecuteStoredProcedure(4, sSp, sParamCompanyID, sParamFiscalYear, sParamStartDate, sParamEndDate)
    End Sub

    ''' <summary>
    ''' Inserts one quarter row for the given year and date range through Finproc_M_QuaterInsert.
    ''' </summary>
    Private Sub SaveFinancialQuater(ByVal Quater As String, ByVal FiscalYear As String, ByVal CoId As String, ByVal StartDate As Date, ByVal EndDate As Date)

        Dim sParamFiscalYear As New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
        Dim sParamCompanyID As New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
        Dim sParamStartDate As New SqlParameter("@StartDate", SqlDbType.DateTime, 20)
        Dim sParamEndDate As New SqlParameter("@EndDate", SqlDbType.DateTime, 20)
        Dim sParamQuater As New SqlParameter("@Quater", SqlDbType.NVarChar, 20)
        Dim sSp As String


        sSp = "Finproc_M_QuaterInsert"
        sParamFiscalYear.Value = FiscalYear
        sParamCompanyID.Value = CoId
        sParamStartDate.Value = StartDate
        sParamEndDate.Value = EndDate
        sParamQuater.Value = Quater
        clsConnection.gf_ExecuteStoredProcedure(4, sSp, sParamCompanyID, sParamFiscalYear, sParamStartDate, sParamEndDate, sParamQuater)

    End Sub

    ''' <summary>
    ''' Inserts one period row through Finproc_M_PeriodInsert. The month goes into an NVarChar(2)
    ''' parameter, so it is handled as text of up to two characters.
    ''' </summary>
    Private Sub SaveFinancialPeriod(ByVal Month As String, ByVal Quater As String, ByVal FiscalYear As String, ByVal CoId As String, ByVal StartDate As Date, ByVal EndDate As Date)

        Dim sParamFiscalYear As New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
        Dim sParamCompanyID As New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
        Dim sParamFiscalMonth As New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 2)
        Dim sParamStartDate As New SqlParameter("@StartDate", SqlDbType.DateTime, 20)
        Dim sParamEndDate As New SqlParameter("@EndDate", SqlDbType.DateTime, 20)
        Dim sParamQuater As New SqlParameter("@Quater", SqlDbType.NVarChar, 20)

        Dim sSp As String

        sSp = "Finproc_M_PeriodInsert"
        sParamFiscalYear.Value = FiscalYear
        sParamCompanyID.Value = CoId
        sParamStartDate.Value = StartDate
        sParamEndDate.Value = EndDate
        sParamQuater.Value = Quater
        sParamFiscalMonth.Value = Month
        clsConnection.gf_ExecuteStoredProcedure(4, sSp, sParamCompanyID, sParamFiscalYear, sParamStartDate, sParamEndDate, sParamQuater, sParamFiscalMonth)

    End Sub

    ''' <summary>
    ''' Hides all six wizard panels; callers then make visible only the panel they want.
    ''' </summary>
    Private Sub WizardInvisible(ByVal inform As T_YearEnd)
        inform.grpbWelcome.Visible = False
        inform.grpbYesDefPeriod.Visible = False
        inform.grpbProgress.Visible = False
        inform.grpbFinish.Visible = False
        inform.grpbPeriodSel.Visible = False
        inform.grpbNoDefPeriod.Visible = False
    End Sub


End Class
