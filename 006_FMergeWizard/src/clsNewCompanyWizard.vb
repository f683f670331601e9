Imports System.IO
Imports System.Data.SqlClient
Imports FMergeControl

''' <summary>
''' Creates a new company through a wizard form and seeds it with default data. gf_IntializeForm
''' fills the W_NewCompany form with default rates and periods, loads the system-type list and binds
''' grids from tables in DATDefaultValue.xml. It also keeps the capital-allowance table in
''' dtRateofCA for the save step, so it must run on the same instance before gf_SaveRecord.
''' gf_Validate checks one wizard page at a time. gf_SaveRecord gets a new company ID from a stored
''' procedure and passes it to helpers that write periods, tax rates, account codes, allowance
''' rates, user access, server settings and an audit entry through clsConnection.
''' </summary>
Public Class clsNewCompanyWizard

    ''' <summary>
    ''' Late-bound database helper: every query and stored-procedure call in this class goes through
    ''' its gf_ExecuteDataset and gf_ExecuteStoredProcedure members, so the caller must assign an
    ''' object that has them before using the wizard.
    ''' </summary>
    Public clsConnection As New Object
    ''' <summary>
    ''' Error reporter: most methods with a Try block send caught exceptions to its gf_ErrorHandler
    ''' instead of rethrowing them, so failures surface there rather than through return values.
    ''' </summary>
    Dim gclsError As New clsError
    ''' <summary>
    ''' Capital-allowance rows taken from the "M_RateOfCapitalAllowance" table of
    ''' DATDefaultValue.xml during gf_IntializeForm. CreateRateOfCA and CreateRARateOfCA both read
    ''' items 3, 4 and 5 of each row. If the XML has no such table, this stays the empty table
    ''' created here and both inserts write nothing.
    ''' </summary>
    Dim dtRateofCA As New DataTable
    Public UserGroup As String
    ''' <summary>
    ''' Login name written to the audit trail by gf_AuditTrialGroupFileInsert; set it before calling
    ''' gf_SaveRecord.
    ''' </summary>
    Public UserName As String

    ''' <summary>
    ''' Loads defaults into the form: fixed tax and incentive values, previous and current fiscal
    ''' periods, the system-type combo, the six account grids and the capital-allowance table. It
    ''' then sets which server fields are enabled. Any exception, such as a missing XML file, goes
    ''' to the error handler, and the setup steps after it are skipped.
    ''' </summary>
    Public Function gf_IntializeForm(ByRef inForm As W_NewCompany) As Boolean

        Dim FsDefaultValue As FileStream
        Dim dsTransType As DataSet
        Try
            ' The stream is opened first but read only after the text defaults are set, and it is
            ' closed right after ReadXml further down.
            FsDefaultValue = New FileStream(Application.StartupPath & "/DATDefaultValue.xml", FileMode.Open)
            ' Loads the resource strings that gf_Validate later looks up by key for its error
            ' messages.
            clsError.resourcesError.InitializeResources()

            ' The query result becomes table 0 of this DataSet. The XML tables read later are
            ' added to the same DataSet, which is why the loop below finds them by name and the
            ' combo can still bind to Tables(0).
            dsTransType = clsConnection.gf_ExecuteDataset("Select ParameterID, Description From M_SystemParameter WHERE ParameterType ='TRANSTYPE' ORDER BY Description DESC")

            ' Previous-year and current-year tax fields start with identical values, so both years
            ' begin the same until the user edits one of them.
            inForm.txtPrevFrmCI.Text = 0
            inForm.txtPrevToCI.Text = "500000.00"
            inForm.txtPrevFromTaxRate.Text = "24.00"
            inForm.txtPrevAboveCI.Text = "500000.00"
            inForm.txtPrevAboveTaxRate.Text = "24.00"
            inForm.txtPrevAverageTaxRate.Text = "24.00"

            inForm.txtFrmCI.Text = 0
            inForm.txtToCI.Text = "500000.00"
            inForm.txtFromTaxRate.Text = "24.00"
            inForm.txtAboveCI.Text = "500000.00"
            inForm.txtAboveTaxRate.Text = "24.00"
            inForm.txtAverageTaxRate.Text = "24.00"

            ' Incentive percentages start at the same value for both years; gf_Validate later
            ' requires each one to lie between 0 and 100.
            inForm.txtPrevRASI.Text = "70.00"
            inForm.txtPrevITASI.Text = "70.00"
            inForm.txtRASI.Text = "70.00"
            inForm.txtITASI.Text = "70.00"
            inForm.txtIAA.Text = "70.00"
            inForm.txtPrevIAA.Text = "70.00"

            ' Default Previous Year and Period
            inForm.txtPrevFiscalYear.Text = Year(DateAdd(DateInterval.Year, -1, Today)).ToString
            ' The previous period spans the whole calendar year before the current one: if today
            ' falls in year N, the previous fiscal year is N-1, running from 01 Jan to 31 Dec of
            ' N-1.
            inForm.dtpPrevStartDate.Value = "01 Jan " & inForm.txtPrevFiscalYear.Text
            inForm.dtpPrevEndDate.Value = "31 Dec " & inForm.txtPrevFiscalYear.Text

            ' Default Current Year and Period
            inForm.txtCurrentFiscalYear.Text = Today.Year.ToString
            ' The current start is derived rather than fixed: it is the day after the previous
            ' end, so with the defaults the two periods join with no gap and the current one
            ' begins on the first day of year N.
            inForm.dtpCurrentStartDate.Value = DateAdd(DateInterval.Day, 1, CDate(inForm.dtpPrevEndDate.Value))
            inForm.dtpCurrentEndDate.Value = "31 Dec " & inForm.txtCurrentFiscalYear.Text


            ' Adds the default-value tables from the XML file into the DataSet beside the query
            ' result; the file stream is no longer needed after this read.
            dsTransType.ReadXml(FsDefaultValue)
            FsDefaultValue.Close()

            ' Bound after the defaults are read into the same DataSet: under Mono that read resets the
            ' combo's selection.
            inForm.cmbSystemType.DropDownStyle = FMerge_ComboBoxThm.DropDwonStyle.DropDownList
            ' Tables(0) is still the system-parameter query. The combo shows Description (column
            ' 1) and returns ParameterID (column 0) as SelectedValue, which CreateNewCompany sends
            ' as @ParameterID.
            inForm.cmbSystemType.DataSource = dsTransType.Tables(0)
            inForm.cmbSystemType.DisplayMember = dsTransType.Tables(0).Columns(1).ToString
            inForm.cmbSystemType.ValueMember = dsTransType.Tables(0).Columns(0).ToString

            ' Each XML table is matched by name to its grid, and tables with other names,
            ' including the query result, are ignored. Every bound grid hides AccCode, CompanyID
            ' and GroupType, locks Description, and relabels the "Default" column as "Select".
            ' CreateAccountCode later saves only the rows whose Default cell is True.
            For count = 0 To dsTransType.Tables.Count - 1
                Select Case dsTransType.Tables(count).TableName
                    ' Grid for item 1 in get_AccGrid. The column names used here must exist in the
                    ' XML table.
                    Case "M_NonDeductPD"
                        inForm.dgvNonDeductPD.DataSource = dsTransType.Tables(count)
                        inForm.dgvNonDeductPD.Refresh()
                        inForm.dgvNonDeductPD.Columns("AccCode").Visible = False
                        inForm.dgvNonDeductPD.Columns("CompanyID").Visible = False
                        inForm.dgvNonDeductPD.Columns("GroupType").Visible = False
                        inForm.dgvNonDeductPD.Columns("Description").ReadOnly = True
                        inForm.dgvNonDeductPD.Columns("Default").HeaderText = "Select"

                    ' Grid for item 2 in get_AccGrid, set up the same way as the one above.
                    Case "M_NonDeductTD"
                        inForm.dgvNonDeductTD.DataSource = dsTransType.Tables(count)
                        inForm.dgvNonDeductTD.Refresh()
                        inForm.dgvNonDeductTD.Columns("AccCode").Visible = False
                        inForm.dgvNonDeductTD.Columns("CompanyID").Visible = False
                        inForm.dgvNonDeductTD.Columns("GroupType").Visible = False
                        inForm.dgvNonDeductTD.Columns("Description").ReadOnly = True
                        inForm.dgvNonDeductTD.Columns("Default").HeaderText = "Select"

                    ' Grid for item 3 in get_AccGrid.
                    Case "M_DeferredIncome"
                        inForm.dgvDeferredIncome.DataSource = dsTransType.Tables(count)
                        inForm.dgvDeferredIncome.Refresh()
                        inForm.dgvDeferredIncome.Columns("AccCode").Visible = False
                        inForm.dgvDeferredIncome.Columns("CompanyID").Visible = False
                        inForm.dgvDeferredIncome.Columns("GroupType").Visible = False
                        inForm.dgvDeferredIncome.Columns("Description").ReadOnly = True
                        inForm.dgvDeferredIncome.Columns("Default").HeaderText = "Select"

                    ' Grid for item 4 in get_AccGrid. The case label must match the XML table name
                    ' character for character.
                    Case "M_DoubleDuductable"
                        inForm.dgvDoubleNonTax.DataSource = dsTransType.Tables(count)
                        inForm.dgvDoubleNonTax.Refresh()
                        inForm.dgvDoubleNonTax.Columns("AccCode").Visible = False
                        inForm.dgvDoubleNonTax.Columns("CompanyID").Visible = False
                        inForm.dgvDoubleNonTax.Columns("GroupType").Visible = False
                        inForm.dgvDoubleNonTax.Columns("Description").ReadOnly = True
                        inForm.dgvDoubleNonTax.Columns("Default").HeaderText = "Select"

                    ' Grid for item 5 in get_AccGrid.
                    Case "M_DeferredExpenditure"
                        inForm.dgvDeferredExpenditure.DataSource = dsTransType.Tables(count)
                        inForm.dgvDeferredExpenditure.Refresh()
                        inForm.dgvDeferredExpenditure.Columns("AccCode").Visible = False
                        inForm.dgvDeferredExpenditure.Columns("CompanyID").Visible = False
                        inForm.dgvDeferredExpenditure.Columns("GroupType").Visible = False
                        inForm.dgvDeferredExpenditure.Columns("Description").ReadOnly = True
                        inForm.dgvDeferredExpenditure.Columns("Default").HeaderText = "Select"

                    ' Grid for item 6 in get_AccGrid.
                    Case "M_NonBusinessIncome"
                        inForm.dgvNonBusinessIncome.DataSource = dsTransType.Tables(count)
                        inForm.dgvNonBusinessIncome.Refresh()
                        inForm.dgvNonBusinessIncome.Columns("AccCode").Visible = False
                        inForm.dgvNonBusinessIncome.Columns("CompanyID").Visible = False
                        inForm.dgvNonBusinessIncome.Columns("GroupType").Visible = False
                        inForm.dgvNonBusinessIncome.Columns("Description").ReadOnly = True
                        inForm.dgvNonBusinessIncome.Columns("Default").HeaderText = "Select"

                    Case "M_RateOfCapitalAllowance"
                        ' Not shown in any grid; it is kept in the class field so the save path
                        ' can insert its rows for the new company.
                        dtRateofCA = dsTransType.Tables(count)

                End Select
            Next


            'Initialize Grid for Network

            If inForm.rbtnLocal.Checked Then
                ' Local mode needs no server name, login or password.
                inForm.txtServerName.Enabled = False
                inForm.txtServerUserId.Enabled = False
                inForm.txtServerPassword.Enabled = False
            Else
                inForm.txtServerName.Enabled = True
                inForm.txtServerUserId.Enabled = True
                inForm.txtServerPassword.Enabled = True
            End If

            ' This block runs after the Local one and sets the same three fields, so its result is
            ' the one that stays: fields are enabled only when Network is checked. For example,
            ' with neither button checked the first block enables them and this one disables them
            ' again.
            If inForm.rbtnNetwork.Checked Then
                inForm.txtServerName.Enabled = True
                inForm.txtServerUserId.Enabled = True
                inForm.txtServerPassword.Enabled = True
            Else
                inForm.txtServerName.Enabled = False
                inForm.txtServerUserId.Enabled = False
                inForm.txtServerPassword.Enabled = False
            End If

            ' The current-year lower income bound keeps its default and cannot be edited here.
            inForm.txtFrmCI.Enabled = False

            ' Clears any validation marks left from earlier use of the form.
            inForm.ErrorProvider.Clear()

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Function

    ''' <summary>
    ''' Creates the company and all its default data, updating a status label and the progress bar
    ''' after each step. Every step after the first uses the ID that step returns, and if that ID is
    ''' empty nothing else is written. The method stops early with False when the audit entry fails.
    ''' Exceptions from the steps are reported through gclsError.
    ''' </summary>
    Public Function gf_SaveRecord(ByRef inForm As W_NewCompany) As Boolean

        Dim CoId As String

        Try

            ' The maximum matches the step weights below: 2+2+2+2+2+1+1+2 = 14 for the steps that
            ' always run, plus 2 when server information is created, for 16 in total. Without the
            ' server step the bar stops at 14.
            inForm.ProgressBarSetup.Maximum = 16
            inForm.lblStatus.Text = "Creating New Company ...."
            ' DoEvents lets the status label repaint before the next blocking database call.
            Application.DoEvents()

            'Method to create company Id 
            CoId = CreateNewCompany(inForm)
            inForm.ProgressBarSetup.Increment(2)

            ' CreateNewCompany returns Nothing on failure, and VB string comparison treats Nothing
            ' as equal to "". A failed creation therefore skips every later step and leaves the
            ' progress panel on screen.
            If CoId <> "" Then
                'Method to create user system period for company. 
                inForm.lblStatus.Text = "Creating New Previous Year Financial Period ...."
                Application.DoEvents()
                ' The previous year is written first, then the current year. Each call writes the
                ' year, one quarter and the monthly periods for its date range.
                CreateSystemPeriod(inForm.txtPrevFiscalYear, inForm.dtpPrevStartDate, inForm.dtpPrevEndDate, CoId)
                inForm.ProgressBarSetup.Increment(2)

                inForm.lblStatus.Text = "Creating New Current Year Financial Period ...."
                Application.DoEvents()
                CreateSystemPeriod(inForm.txtCurrentFiscalYear, inForm.dtpCurrentStartDate, inForm.dtpCurrentEndDate, CoId)
                inForm.ProgressBarSetup.Increment(2)

                ' Method to create default tax rate for company
                inForm.lblStatus.Text = "Creating Tax Rate ...."
                Application.DoEvents()
                ' Writes the rates for both years in one call, taking every value straight from
                ' the form.
                CreateTaxRate(inForm, CoId)
                inForm.ProgressBarSetup.Increment(2)

                'Method to create default account code for company
                inForm.lblStatus.Text = "Creating Default Account Code ...."
                Application.DoEvents()
                ' Saves only the account rows the user ticked in the six grids.
                CreateAccountCode(inForm, CoId)
                inForm.ProgressBarSetup.Increment(2)


                ' Method to create default rate of capital allowance
                inForm.lblStatus.Text = "Creating Rate of Capital Allowance ...."
                Application.DoEvents()
                ' Allowance rates are stored only for the current fiscal year, from dtRateofCA.
                CreateRateOfCA(CoId, inForm.txtCurrentFiscalYear)
                inForm.ProgressBarSetup.Increment(1)

                ' Method to create default rate of capital allowance for report
                CreateRARateOfCA(CoId)
                ' This progress unit covers the report allowance rates written just above. The
                ' business-source insert that follows has no progress unit of its own.
                inForm.ProgressBarSetup.Increment(1)

                'Insert all AR_M_BizSource in
                pf_InsertAR_BizSource(CoId)


                inForm.lblStatus.Text = "Creating User Access ...."
                Application.DoEvents()
                ' Grants access to the new company for fixed groups and for every existing login
                ' in group 2.
                pf_AssignUserGroup(CoId)
                inForm.ProgressBarSetup.Increment(2)

                ' Server details go into the theme XML only when it holds no server row yet. The
                ' first company created sets them, and later companies leave them unchanged.
                If get_serverInfo() = False Then
                    inForm.lblStatus.Text = "Creating Server Information ...."
                    Application.DoEvents()
                    CreateNewServer(inForm)
                    inForm.ProgressBarSetup.Increment(2)
                End If

                ' The audit entry is the last database write. If it fails, the method returns
                ' before the finish panel is shown, leaving the progress panel on screen.
                If gf_AuditTrialGroupFileInsert(CoId, inForm.txtCompanyName.Text, "", "Create") = False Then
                    Return False
                End If

                ' Success path: hide the progress group and let the finish group fill the form.
                inForm.lblStatus.Text = ""
                inForm.grpbProgress.Visible = False
                With inForm.grpbFinish
                    .Visible = True
                    .Dock = DockStyle.Fill
                    .BackColor = Color.Transparent
                End With
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Function

#Region " VALIDATE DATA ENTRY"

    ''' <summary>
    ''' Checks one wizard page, named by Type, and marks the first bad field through ErrorProvider.
    ''' It returns False at the first failure. An unrecognised Type, or "TaxRate", which has no
    ''' checks, returns True. Numeric fields are read with CDbl, so they must hold text that
    ''' converts to a number.
    ''' </summary>
    Public Function gf_Validate(ByRef inForm As W_NewCompany, ByVal Type As String) As Boolean
        ' Clears marks from any earlier check so that only the current page's first error shows.
        inForm.ErrorProvider.Clear()

        Select Case Type
            Case "Company"
                ' Company page: the name and registration number must be non-empty; text made only
                ' of spaces passes.
                If inForm.txtCompanyName.Text = "" Then
                    inForm.ErrorProvider.SetError(inForm.txtCompanyName, clsError.resourcesError.GetString("CoNameBlank"))
                    Return False
                End If

                If inForm.txtCompanyRegNo.Text = "" Then
                    inForm.ErrorProvider.SetError(inForm.txtCompanyRegNo, clsError.resourcesError.GetString("CoRegNoBlank"))
                    Return False
                End If

            Case "Period"
                ' Period page: both fiscal years must be filled in, each end date must not be
                ' before its start, and the two year fields must differ.
                If inForm.txtPrevFiscalYear.Text = "" Then
                    inForm.ErrorProvider.SetError(inForm.txtPrevFiscalYear, clsError.resourcesError.GetString("PreviousPeriodBlank"))
                    Return False
                End If

                If inForm.txtCurrentFiscalYear.Text = "" Then
                    inForm.ErrorProvider.SetError(inForm.txtCurrentFiscalYear, clsError.resourcesError.GetString("CurrentPeriodBlank"))
                    Return False
                End If

                ' Equal start and end dates pass; only an end strictly before the start fails.
                If CDate(inForm.dtpCurrentEndDate.Value) < CDate(inForm.dtpCurrentStartDate.Value) Then
                    inForm.ErrorProvider.SetError(inForm.dtpCurrentEndDate, clsError.resourcesError.GetString("EndDateErr"))
                    Return False
                End If

                If CDate(inForm.dtpPrevEndDate.Value) < CDate(inForm.dtpPrevStartDate.Value) Then
                    inForm.ErrorProvider.SetError(inForm.dtpPrevEndDate, clsError.resourcesError.GetString("EndDateErr"))
                    Return False
                End If

                ' Years are compared as text, so values that differ only in spaces count as
                ' different years.
                If inForm.txtPrevFiscalYear.Text = inForm.txtCurrentFiscalYear.Text Then
                    inForm.ErrorProvider.SetError(inForm.txtPrevFiscalYear, clsError.resourcesError.GetString("DateErr"))
                    Return False
                End If

            ' This case checks the current-year fields as well as the previous-year ones. Each
            ' rate must lie in 0..100 inclusive, and the from rate must not exceed the above rate.
            Case "PrvTaxRate"
                If CDbl(inForm.txtPrevFromTaxRate.Text) < 0 Or CDbl(inForm.txtPrevFromTaxRate.Text) > 100 Then
                    inForm.ErrorProvider.SetError(inForm.txtPrevFromTaxRate, clsError.resourcesError.GetString("PercentErr"))
                    Return False
                End If

                If CDbl(inForm.txtPrevAverageTaxRate.Text) < 0 Or CDbl(inForm.txtPrevAverageTaxRate.Text) > 100 Then
                    inForm.ErrorProvider.SetError(inForm.txtPrevAverageTaxRate, clsError.resourcesError.GetString("PercentErr"))
                    Return False
                End If

                If CDbl(inForm.txtPrevAboveTaxRate.Text) < 0 Or CDbl(inForm.txtPrevAboveTaxRate.Text) > 100 Then
                    inForm.ErrorProvider.SetError(inForm.txtPrevAboveTaxRate, clsError.resourcesError.GetString("PercentErr"))
                    Return False
                End If

                ' Equal rates pass. For example, from 24 and above 24 is valid, while from 25 and
                ' above 24 fails.
                If CDbl(inForm.txtPrevFromTaxRate.Text) > CDbl(inForm.txtPrevAboveTaxRate.Text) Then
                    inForm.ErrorProvider.SetError(inForm.txtPrevFromTaxRate, clsError.resourcesError.GetString("InvalidTaxRate"))
                    Return False
                End If


                If CDbl(inForm.txtFromTaxRate.Text) < 0 Or CDbl(inForm.txtFromTaxRate.Text) > 100 Then
                    inForm.ErrorProvider.SetError(inForm.txtFromTaxRate, clsError.resourcesError.GetString("PercentErr"))
                    Return False
                End If

                If CDbl(inForm.txtAverageTaxRate.Text) < 0 Or CDbl(inForm.txtAverageTaxRate.Text) > 100 Then
                    inForm.ErrorProvider.SetError(inForm.txtAverageTaxRate, clsError.resourcesError.GetString("PercentErr"))
                    Return False
                End If

                If CDbl(inForm.txtAboveTaxRate.Text) < 0 Or CDbl(inForm.txtAboveTaxRate.Text) > 100 Then
                    inForm.ErrorProvider.SetError(inForm.txtAboveTaxRate, clsError.resourcesError.GetString("PercentErr"))
                    Return False
                End If

                If CDbl(inForm.txtFromTaxRate.Text) > CDbl(inForm.txtAboveTaxRate.Text) Then
                    inForm.ErrorProvider.SetError(inForm.txtFromTaxRate, clsError.resourcesError.GetString("InvalidTaxRate"))
                    Return False
                End If


                ' Upper income bounds only need to be non-negative; nothing here compares them
                ' with the lower bounds or the above-income fields.
                If CDbl(inForm.txtPrevToCI.Text) < 0 Then
                    inForm.ErrorProvider.SetError(inForm.txtPrevToCI, clsError.resourcesError.GetString("InvalidUpTo"))
                    Return False
                End If

                If CDbl(inForm.txtToCI.Text) < 0 Then
                    inForm.ErrorProvider.SetError(inForm.txtToCI, clsError.resourcesError.GetString("InvalidUpTo"))
                    Return False
                End If

            ' No checks; this case falls through to Return True.
            Case "TaxRate"


            ' All six incentive percentages, for both years, must lie within 0..100 inclusive. For
            ' example, 100 passes and 100.01 fails.
            Case "TaxIncentive"
                If CDbl(inForm.txtRASI.Text) < 0 Or CDbl(inForm.txtRASI.Text) > 100 Then
                    inForm.ErrorProvider.SetError(inForm.txtRASI, clsError.resourcesError.GetString("PercentErr"))
                    Return False
                End If

                If CDbl(inForm.txtITASI.Text) < 0 Or CDbl(inForm.txtITASI.Text) > 100 Then
                    inForm.ErrorProvider.SetError(inForm.txtITASI, clsError.resourcesError.GetString("PercentErr"))
                    Return False
                End If

                If CDbl(inForm.txtPrevRASI.Text) < 0 Or CDbl(inForm.txtPrevRASI.Text) > 100 Then
                    inForm.ErrorProvider.SetError(inForm.txtPrevRASI, clsError.resourcesError.GetString("PercentErr"))
                    Return False
                End If

                If CDbl(inForm.txtPrevITASI.Text) < 0 Or CDbl(inForm.txtPrevITASI.Text) > 100 Then
                    inForm.ErrorProvider.SetError(inForm.txtPrevITASI, clsError.resourcesError.GetString("PercentErr"))
                    Return False
                End If

                If CDbl(inForm.txtIAA.Text) < 0 Or CDbl(inForm.txtIAA.Text) > 100 Then
                    inForm.ErrorProvider.SetError(inForm.txtIAA, clsError.resourcesError.GetString("PercentErr"))
                    Return False
                End If

                If CDbl(inForm.txtPrevIAA.Text) < 0 Or CDbl(inForm.txtPrevIAA.Text) > 100 Then
                    inForm.ErrorProvider.SetError(inForm.txtPrevIAA, clsError.resourcesError.GetString("PercentErr"))
                    Return False
                End If

            ' The server name is required only in network mode; the login and password are not
            ' checked.
            Case "ServerInfo"

                If inForm.rbtnNetwork.Checked Then
                    If inForm.txtServerName.Text = "" Then
                        inForm.ErrorProvider.SetError(inForm.txtServerName, clsError.resourcesError.GetString("ServerBlank"))
                        Return False
                    End If
                End If

        End Select

        ' Reached only when every check for the page passes.
        Return True

    End Function

#End Region

#Region " CREATE SYSTEM PERIOD FOR TO COMPANY "

    ' Method to create Company Id
    Private Function CreateNewCompany(ByRef inform As W_NewCompany) As String
        ' Inserts the company profile through Finproc_M_CompanyProfileInsert and returns the ID
        ' that the procedure puts in @CompanyIDRet. It returns Nothing when that value is empty or
        ' an error occurs. Only the year, registration number, name, system type and audit file
        ' number come from the form; every other field gets a fixed default.
        Dim sp_name As String
        Dim CompanyId As SqlParameter
        Dim CurrentYear As SqlParameter
        Dim CoNo As SqlParameter
        Dim CompanyName As SqlParameter
        Dim FinancialController As SqlParameter
        Dim AccountantInCharge As SqlParameter
        Dim AccountsExecutive As SqlParameter
        Dim Address1 As SqlParameter
        Dim Address2 As SqlParameter
        Dim Address3 As SqlParameter
        Dim TelNo As SqlParameter
        Dim FaxNo As SqlParameter
        Dim ParameterId As SqlParameter
        Dim QANDNONQDataLock As SqlParameter
        Dim NDETDDataLock As SqlParameter
        Dim DITDDataLock As SqlParameter
        Dim DEUGDataLock As SqlParameter
        Dim NBIDataLock As SqlParameter
        Dim IAADataLock As SqlParameter
        Dim RADataLock As SqlParameter
        Dim ITADataLock As SqlParameter
        Dim CADDataLock As SqlParameter
        Dim CASDataLock As SqlParameter
        Dim CompanyIdRet As SqlParameter
        Dim CAValue1 As SqlParameter
        Dim CAValue2 As SqlParameter
        Dim UOCADataLock As SqlParameter
        Dim FLCDataLock As SqlParameter
        Dim BLDataLock As SqlParameter
        Dim CTLADataLock As SqlParameter
        Dim Sec108DataLock As SqlParameter
        Dim IEQDataLock As SqlParameter
        Dim DTANRDataLock As SqlParameter
        Dim YearDataLock As SqlParameter
        Dim AuditFileNo As SqlParameter
        Dim DepValue1 As SqlParameter
        Dim DepValue2 As SqlParameter
        Dim DepAsset As SqlParameter
        Dim DepDisposal As SqlParameter
        Dim ShowQly As SqlParameter
        Dim ShowCADetails As SqlParameter

        Try

            ' The sizes cap the text sent: SqlClient truncates longer input strings to these
            ' lengths.
            CompanyId = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 100)
            CurrentYear = New SqlParameter("@CurrentYear", SqlDbType.NVarChar, 20)
            CoNo = New SqlParameter("@CompanyNo", SqlDbType.NVarChar, 100)
            CompanyName = New SqlParameter("@CompanyName", SqlDbType.NVarChar, 100)
            FinancialController = New SqlParameter("@FinancialController", SqlDbType.NVarChar, 100)
            AccountantInCharge = New SqlParameter("@AccountantInCharge", SqlDbType.NVarChar, 100)
            AccountsExecutive = New SqlParameter("@AccountsExecutive", SqlDbType.NVarChar, 100)
            Address1 = New SqlParameter("@Address1", SqlDbType.NVarChar, 100)
            Address2 = New SqlParameter("@Address2", SqlDbType.NVarChar, 100)
            Address3 = New SqlParameter("@Address3", SqlDbType.NVarChar, 100)
            TelNo = New SqlParameter("@TelephoneNo", SqlDbType.NVarChar, 20)
            FaxNo = New SqlParameter("@FaxNo ", SqlDbType.NVarChar, 20)
            ParameterId = New SqlParameter("@ParameterID", SqlDbType.NVarChar, 20)
            QANDNONQDataLock = New SqlParameter("@QANDNONQDataLock ", SqlDbType.Bit)
            NDETDDataLock = New SqlParameter("@NDETDDataLock ", SqlDbType.Bit)
            DITDDataLock = New SqlParameter("@DITDDataLock ", SqlDbType.Bit)
            DEUGDataLock = New SqlParameter("@DEUGDataLock ", SqlDbType.Bit)
            NBIDataLock = New SqlParameter("@NBIDataLock ", SqlDbType.Bit)
            IAADataLock = New SqlParameter("@IAADataLock ", SqlDbType.Bit)
            RADataLock = New SqlParameter("@RADataLock ", SqlDbType.Bit)
            ITADataLock = New SqlParameter("@ITADataLock ", SqlDbType.Bit)
            CADDataLock = New SqlParameter("@CADDataLock ", SqlDbType.Bit)
            CASDataLock = New SqlParameter("@CASDataLock ", SqlDbType.Bit)
            UOCADataLock = New SqlParameter("@UOCADataLock ", SqlDbType.Bit)
            FLCDataLock = New SqlParameter("@FLCDataLock ", SqlDbType.Bit)
            BLDataLock = New SqlParameter("@BLDataLock ", SqlDbType.Bit)
            CTLADataLock = New SqlParameter("@CTLADataLock ", SqlDbType.Bit)
            Sec108DataLock = New SqlParameter("@Sec108DataLock ", SqlDbType.Bit)
            IEQDataLock = New SqlParameter("@IEQDataLock ", SqlDbType.Bit)
            DTANRDataLock = New SqlParameter("@DTANRDataLock ", SqlDbType.Bit)
            YearDataLock = New SqlParameter("@YearDataLock ", SqlDbType.Bit)
            CompanyIdRet = New SqlParameter("@CompanyIDRet", SqlDbType.NVarChar, 50)
            CAValue1 = New SqlParameter("@CAValue1", SqlDbType.Int)
            CAValue2 = New SqlParameter("@CAValue2", SqlDbType.Int)
            DepValue1 = New SqlParameter("@DepValue1", SqlDbType.Int)
            DepValue2 = New SqlParameter("@DepValue2", SqlDbType.Int)
            DepAsset = New SqlParameter("@DepAsset", SqlDbType.Bit)
            DepDisposal = New SqlParameter("@DepDisposal", SqlDbType.Bit)
            AuditFileNo = New SqlParameter("@AuditFile", SqlDbType.NVarChar, 50)
            ShowQly = New SqlParameter("@ShowQly", SqlDbType.Bit)
            ShowCADetails = New SqlParameter("@ShowCADetails", SqlDbType.Bit)

            sp_name = "Finproc_M_CompanyProfileInsert"
            ' The only output parameter; the procedure writes the new company ID into it, and it
            ' is read back below.
            CompanyIdRet.Direction = ParameterDirection.Output

            ' The input ID is sent empty, and the new ID is taken from the output parameter
            ' instead.
            CompanyId.Value = ""
            CurrentYear.Value = inform.txtCurrentFiscalYear.Text
            CoNo.Value = inform.txtCompanyRegNo.Text
            CompanyName.Value = inform.txtCompanyName.Text
            FinancialController.Value = ""
            AccountantInCharge.Value = ""
            AccountsExecutive.Value = ""
            Address1.Value = ""
            Address2.Value = ""
            Address3.Value = ""
            TelNo.Value = ""
            FaxNo.Value = ""
            ' Value bound from the combo's ValueMember, which is ParameterID from
            ' M_SystemParameter.
            ParameterId.Value = inform.cmbSystemType.SelectedValue
            AuditFileNo.Value = inform.txtAuditFileNo.Text
            ' All data-lock flags start cleared for a new company.
            QANDNONQDataLock.Value = False
            NDETDDataLock.Value = False
            DITDDataLock.Value = False
            DEUGDataLock.Value = False
            NBIDataLock.Value = False
            IAADataLock.Value = False
            RADataLock.Value = False
            ITADataLock.Value = False
            CADDataLock.Value = False
            CASDataLock.Value = False
            UOCADataLock.Value = False
            FLCDataLock.Value = False
            BLDataLock.Value = False
            CTLADataLock.Value = False
            Sec108DataLock.Value = False
            IEQDataLock.Value = False
            DTANRDataLock.Value = False
            YearDataLock.Value = False
            ' Fixed defaults; none of these values come from the form.
            CAValue1.Value = 12
            CAValue2.Value = 12
            DepValue1.Value = 12
            DepValue2.Value = 12
            DepAsset.Value = True    ' Depreciation Method 1 = True ,  Depreciation Method 2 = False()
            DepDisposal.Value = False    ' Disposal Boolean - True = 'disposal or retirement'     False = actual count for disposal
            ShowQly.Value = True
            ShowCADetails.Value = True

            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sp_name, CompanyId, CurrentYear, ParameterId, CoNo, CompanyName, FinancialController, AccountantInCharge, _
                                                  AccountsExecutive, Address1, Address2, Address3, TelNo, FaxNo, QANDNONQDataLock, NDETDDataLock, _
                                                  DITDDataLock, DEUGDataLock, NBIDataLock, IAADataLock, RADataLock, ITADataLock, CADDataLock, _
                                                  CASDataLock, UOCADataLock, FLCDataLock, BLDataLock, CTLADataLock, Sec108DataLock, IEQDataLock, _
                                                  DTANRDataLock, YearDataLock, AuditFileNo, CAValue1, CAValue2, DepValue1, DepValue2, DepAsset, _
                                                  DepDisposal, ShowQly, ShowCADetails, CompanyIdRet)

            ' The output value is available only after the procedure call returns.
            If CompanyIdRet.Value <> "" Then
                Return CompanyIdRet.Value
            Else
                Return Nothing
            End If


        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            ' The error path also returns Nothing, which gf_SaveRecord treats the same as an empty
            ' ID.
            Return Nothing
        End Try

    End Function

    ' Method to create system financial period for company
    Private Sub CreateSystemPeriod(ByRef Year As FMerge_TextboxThm, ByRef StartDate As FMerge_DatePickerThm, ByRef EndDate As FMerge_DatePickerThm, ByVal sCompanyID As String)
        ' Writes one fiscal year, a single quarter numbered 1 covering the whole range, and one
        ' period per month, all for the given company ID. Months are cut forward from the start
        ' date: each period runs from start plus k months to the day before start plus k+1 months,
        ' and the last one is clipped to the end date.
        Dim i, Total_Month As Integer
        Dim Cur_Date As Date
        Dim Prv_Date As Date
        Dim End_Date As Date
        Dim Month As Integer
        Dim Temp_Start As Date

        Try

            ' Save & Insert Financial Year
            SaveFinancialYear(Year.Text, sCompanyID, StartDate.Value, EndDate.Value)

            ' Save & Insert Financial Quater
            Prv_Date = CDate(StartDate.Value)
            ' The same start and end bound the year, the quarter and the periods.
            Cur_Date = CDate(EndDate.Value)
            ' Only quarter 1 is written, spanning the full range, and every period below also uses
            ' quarter 1.
            SaveFinancialQuater(1, Year.Text, sCompanyID, Prv_Date, Cur_Date)

            ' Save & Insert Financial Period
            i = 0
            ' DateDiff in months counts month boundaries crossed, not full months. A range inside
            ' one calendar month gives 0 and is saved as a single period.
            Total_Month = DateDiff(DateInterval.Month, Prv_Date, Cur_Date)

            If Total_Month = 0 Then
                ' Here the period number is the calendar month of the start date, while the loop
                ' below numbers its periods 1, 2, 3 and so on from the start.
                SaveFinancialPeriod((Prv_Date.Month), 1, Year.Text, sCompanyID, Prv_Date, Cur_Date)
            Else
                ' Worked example: with a start on the 15th and an end twelve months later on the
                ' 14th, period 1 runs from the 15th to the 14th of the next month, and so on. The
                ' twelfth period ends exactly on the end date and the loop exits. With a start on
                ' the 1st, each period is a calendar month.
                Do While 1 = 1
                    i = i + 1
                    ' Adds i-1 months to the original start instead of stepping from the previous
                    ' period, so a shortened month end is not carried forward. A start on the 31st
                    ' gives the 30th in a 30-day month but returns to the 31st afterwards.
                    Temp_Start = DateAdd(DateInterval.Month, i - 1, Prv_Date)
                    Month = i
                    End_Date = DateAdd(DateInterval.Month, 1, Temp_Start)
                    End_Date = DateAdd(DateInterval.Day, -1, End_Date)

                    ' Clips the final period so it never runs past the range end.
                    If End_Date > Cur_Date Then
                        End_Date = Cur_Date
                    End If

                    SaveFinancialPeriod(Month, 1, Year.Text, sCompanyID, Temp_Start, End_Date)

                    ' Stops once a period reaches the end date. An end date before the start still
                    ' exits after one period, clipped to the end date.
                    If End_Date >= Cur_Date Then
                        Exit Do
                    End If
                Loop
            End If

            Exit Sub

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Writes the fiscal-year row through Finproc_M_YearInsert. There is no error handling here, so
    ''' exceptions rise to CreateSystemPeriod's handler and stop the remaining writes for that
    ''' range.
    ''' </summary>
    Private Sub SaveFinancialYear(ByVal FiscalYear As String, ByVal CoId As String, ByVal StartDate As Date, ByVal EndDate As Date)

        Dim sp_name As String
        Dim Yr_param As SqlParameter
        Dim CoId_param As SqlParameter
        Dim StartD_param As SqlParameter
        Dim EndD_param As SqlParameter

        Yr_param = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
        CoId_param = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
        StartD_param = New SqlParameter("@StartDate", SqlDbType.DateTime, 20)
        EndD_param = New SqlParameter("@EndDate", SqlDbType.DateTime, 20)

        sp_name = "Finproc_M_YearInsert"

        Yr_param.Value = FiscalYear
        CoId_param.Value = CoId
        StartD_param.Value = StartDate
        EndD_param.Value = EndDate

        clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sp_name, CoId_param, Yr_param, StartD_param, EndD_param)

    End Sub

    ''' <summary>
    ''' Writes one quarter row. Quater arrives as a string, so the 1 passed by CreateSystemPeriod is
    ''' sent as "1".
    ''' </summary>
    Private Sub SaveFinancialQuater(ByVal Quater As String, ByVal FiscalYear As String, ByVal CoId As String, ByVal StartDate As Date, ByVal EndDate As Date)

        Dim sp_name As String
        Dim Yr_param As SqlParameter
        Dim CoId_param As SqlParameter
        Dim StartD_param As SqlParameter
        Dim EndD_param As SqlParameter
        Dim Qu_param As SqlParameter

        Yr_param = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
        CoId_param = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
        StartD_param = New SqlParameter("@StartDate", SqlDbType.DateTime, 20)
        EndD_param = New SqlParameter("@EndDate", SqlDbType.DateTime, 20)
        Qu_param = New SqlParameter("@Quater", SqlDbType.NVarChar, 20)

        sp_name = "Finproc_M_QuaterInsert"

        Yr_param.Value = FiscalYear
        CoId_param.Value = CoId
        StartD_param.Value = StartDate
        EndD_param.Value = EndDate
        Qu_param.Value = Quater

        clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sp_name, CoId_param, Yr_param, StartD_param, EndD_param, Qu_param)

    End Sub

    ''' <summary>
    ''' Writes one monthly period row. Month and Quater arrive as strings converted from the
    ''' integers that CreateSystemPeriod passes in.
    ''' </summary>
    Private Sub SaveFinancialPeriod(ByVal Month As String, ByVal Quater As String, ByVal FiscalYear As String, ByVal CoId As String, ByVal StartDate As Date, ByVal EndDate As Date)

        Dim sp_name As String
        Dim Yr_param As SqlParameter
        Dim CoId_param As SqlParameter
        Dim StartD_param As SqlParameter
        Dim EndD_param As SqlParameter
        Dim Qu_param As SqlParameter
        Dim Month_param As SqlParameter

        Yr_param = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
        CoId_param = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
        StartD_param = New SqlParameter("@StartDate", SqlDbType.DateTime, 20)
        EndD_param = New SqlParameter("@EndDate", SqlDbType.DateTime, 20)
        Qu_param = New SqlParameter("@Quater", SqlDbType.NVarChar, 20)
        Month_param = New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 2)

        sp_name = "Finproc_M_PeriodInsert"

        Yr_param.Value = FiscalYear
        CoId_param.Value = CoId
        StartD_param.Value = StartDate
        EndD_param.Value = EndDate
        Qu_param.Value = Quater
        Month_param.Value = Month

        clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sp_name, CoId_param, Yr_param, StartD_param, EndD_param, Qu_param, Month_param)

    End Sub

#End Region

#Region " CREATE TAX RATE "

    ''' <summary>
    ''' Inserts two tax-rate rows through Finproc_M_TaxRateInsert, previous year first, then current
    ''' year, reusing the same parameter objects and only swapping their values. Form text is
    ''' assigned to Float parameters, so each field must convert to a number. There is no Try block,
    ''' so a failure reaches gf_SaveRecord's handler and skips all later steps.
    ''' </summary>
    Private Sub CreateTaxRate(ByRef inform As W_NewCompany, ByVal sCompanyID As String)
        Dim sp_name As String
        Dim FrmCI As SqlParameter
        Dim ToCI As SqlParameter
        Dim FrmTaxRate As SqlParameter
        Dim ToTaxRate As SqlParameter
        Dim AboveTaxRate As SqlParameter
        Dim AvgTaxRate As SqlParameter
        Dim Yr_param As SqlParameter
        Dim CoID_param As SqlParameter
        Dim RA_param As SqlParameter
        Dim ITA_param As SqlParameter
        Dim IAA_param As SqlParameter

        Yr_param = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
        CoID_param = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
        FrmCI = New SqlParameter("@FromChargeableIncome", SqlDbType.Float)
        ToCI = New SqlParameter("@ToChargeableIncome", SqlDbType.Float)
        FrmTaxRate = New SqlParameter("@FromTaxRate", SqlDbType.Float)
        ' Named ToTaxRate but carries @AboveChargeableIncome, filled from the above-income fields.
        ToTaxRate = New SqlParameter("@AboveChargeableIncome", SqlDbType.Float)
        AboveTaxRate = New SqlParameter("@AboveTaxRate", SqlDbType.Float)
        AvgTaxRate = New SqlParameter("@AverageTaxRate", SqlDbType.Float)
        RA_param = New SqlParameter("@RA", SqlDbType.Float)
        ITA_param = New SqlParameter("@ITA", SqlDbType.Float)
        IAA_param = New SqlParameter("@IAA", SqlDbType.Float)


        sp_name = "Finproc_M_TaxRateInsert"

        ' Previous-year values.
        Yr_param.Value = inform.txtPrevFiscalYear.Text
        CoID_param.Value = sCompanyID
        FrmCI.Value = inform.txtPrevFrmCI.Text
        ToCI.Value = inform.txtPrevToCI.Text
        FrmTaxRate.Value = inform.txtPrevFromTaxRate.Text
        ToTaxRate.Value = inform.txtPrevAboveCI.Text
        AboveTaxRate.Value = inform.txtPrevAboveTaxRate.Text
        AvgTaxRate.Value = inform.txtPrevAverageTaxRate.Text
        RA_param.Value = inform.txtPrevRASI.Text
        ITA_param.Value = inform.txtPrevITASI.Text
        IAA_param.Value = inform.txtPrevIAA.Text
        clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sp_name, Yr_param, CoID_param, FrmCI, ToCI, FrmTaxRate, ToTaxRate, AboveTaxRate, AvgTaxRate, RA_param, ITA_param, IAA_param)

        ' The same parameter objects are reused for the current year, and every value is
        ' reassigned, including the company ID.
        Yr_param.Value = inform.txtCurrentFiscalYear.Text
        CoID_param.Value = sCompanyID
        FrmCI.Value = inform.txtFrmCI.Text
        ToCI.Value = inform.txtToCI.Text
        FrmTaxRate.Value = inform.txtFromTaxRate.Text
        ToTaxRate.Value = inform.txtAboveCI.Text
        AboveTaxRate.Value = inform.txtAboveTaxRate.Text
        AvgTaxRate.Value = inform.txtAverageTaxRate.Text
        RA_param.Value = inform.txtRASI.Text
        ITA_param.Value = inform.txtITASI.Text
        IAA_param.Value = inform.txtIAA.Text
        clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sp_name, Yr_param, CoID_param, FrmCI, ToCI, FrmTaxRate, ToTaxRate, AboveTaxRate, AvgTaxRate, RA_param, ITA_param, IAA_param)

    End Sub

#End Region

#Region " ACCOUNTS CODE "

    ''' <summary>
    ''' For each of the six grids from get_AccGrid, inserts one account row per ticked line through
    ''' Finproc_M_AccCodeInsert. Description and group type are read by column positions 2 and 3,
    ''' not by name. They therefore depend on the column order of the XML tables bound in
    ''' gf_IntializeForm.
    ''' </summary>
    Private Sub CreateAccountCode(ByRef inform As W_NewCompany, ByVal sCompanyID As String)
        Dim dgv As FMerge_DataGridView
        Dim sp_name As String
        Dim AccountCodeRtn As SqlParameter
        Dim coid_param As SqlParameter
        Dim group_type_param As SqlParameter
        Dim Descr_param As SqlParameter
        Dim acc_code_param As SqlParameter
        Dim i, j As Integer

        Try

            acc_code_param = New SqlParameter("@AccCode", SqlDbType.NVarChar, 20)
            coid_param = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            Descr_param = New SqlParameter("@Description", SqlDbType.NVarChar, 100)
            group_type_param = New SqlParameter("@GroupType", SqlDbType.NVarChar, 20)
            AccountCodeRtn = New SqlParameter("@AccCodeRtn", SqlDbType.NVarChar, 20)
            sp_name = "Finproc_M_AccCodeInsert"
            AccountCodeRtn.Direction = ParameterDirection.Output

            ' Items 1 to 6 match the cases in get_AccGrid.
            For i = 1 To 6
                ' Check for each datagrid in dynamic control
                dgv = get_AccGrid(inform, i)

                For j = 0 To dgv.RowCount - 1
                    ' Only rows whose Default cell, shown as "Select", is True are saved.
                    If dgv.Rows(j).Cells("Default").Value = True Then
                        coid_param.Value = sCompanyID
                        Descr_param.Value = dgv.Rows(j).Cells(2).Value
                        group_type_param.Value = dgv.Rows(j).Cells(3).Value
                        clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sp_name, coid_param, acc_code_param, Descr_param, group_type_param, AccountCodeRtn)
                    End If
                Next

                dgv = Nothing
            Next

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub


#End Region

#Region " CREATE DEFAULT RATE OF CAPITAL ALLOWANCE FOR ASSET CLASS "

    ''' <summary>
    ''' Inserts each row of dtRateofCA as an allowance class for the given fiscal year through
    ''' Finproc_M_RateOfCapitalAllowanceInsert. Item 3 is the description, and items 4 and 5 are the
    ''' initial and annual rates. With an empty table, no rows are written.
    ''' </summary>
    Private Sub CreateRateOfCA(ByVal sCompanyID As String, ByVal Year As FMerge_TextboxThm)
        Dim i As Integer
        Dim sp_name As String
        Dim CoId_param As SqlParameter
        Dim ClassId_param As SqlParameter
        Dim FiscalYear_param As SqlParameter
        Dim Description_param As SqlParameter
        Dim IntAR_param As SqlParameter
        Dim AnnualAR_param As SqlParameter
        Dim ClassIdRet As SqlParameter


        CoId_param = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
        ClassId_param = New SqlParameter("@ClassID", SqlDbType.NVarChar, 20)
        ' The fiscal year is limited to four characters.
        FiscalYear_param = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 4)
        Description_param = New SqlParameter("@Description", SqlDbType.NVarChar, 100)
        IntAR_param = New SqlParameter("@InitialAllowanceRate", SqlDbType.NVarChar, 20)
        AnnualAR_param = New SqlParameter("@AnnualAllowanceRate", SqlDbType.NVarChar, 20)
        ClassIdRet = New SqlParameter("@ClassIDRet", SqlDbType.NVarChar, 20)


        With dtRateofCA
            For i = 0 To .Rows.Count - 1

                ' Set on every pass, though it does not change between rows.
                sp_name = "Finproc_M_RateOfCapitalAllowanceInsert"
                ClassIdRet.Direction = ParameterDirection.Output
                CoId_param.Value = sCompanyID
                FiscalYear_param.Value = Year.Text
                ' Only items 3 to 5 of each row are sent; earlier columns are not used here.
                Description_param.Value = .Rows(i).Item(3)
                IntAR_param.Value = .Rows(i).Item(4)
                AnnualAR_param.Value = .Rows(i).Item(5)

                clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sp_name, CoId_param, ClassId_param, FiscalYear_param, Description_param, IntAR_param, AnnualAR_param, ClassIdRet)
            Next
        End With

    End Sub

    ''' <summary>
    ''' Writes the same dtRateofCA rows a second time through
    ''' Finproc_M_AR_RateOfCapitalAllowanceInsert, without a fiscal year. Item 3 serves as both code
    ''' and description, so two rows with the same description get the same code. Rates are sent as
    ''' Float here, unlike the text parameters in CreateRateOfCA.
    ''' </summary>
    Private Sub CreateRARateOfCA(ByVal sCompanyID As String)
        Dim i As Integer
        Dim sp_name As String
        Dim CoId_param As SqlParameter
        Dim ClassId_param As SqlParameter
        Dim Description_param As SqlParameter
        Dim IntAR_param As SqlParameter
        Dim AnnualAR_param As SqlParameter
        Dim ClassIdRet As SqlParameter


        CoId_param = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
        ClassId_param = New SqlParameter("@Code", SqlDbType.NVarChar, 20)
        Description_param = New SqlParameter("@Description", SqlDbType.NVarChar, 100)
        IntAR_param = New SqlParameter("@InitialAllowanceRate", SqlDbType.Float)
        AnnualAR_param = New SqlParameter("@AnnualAllowanceRate", SqlDbType.Float)
        ClassIdRet = New SqlParameter("@Fin_AR_M_ReturnCode", SqlDbType.Int)

        With dtRateofCA
            For i = 0 To .Rows.Count - 1

                sp_name = "Finproc_M_AR_RateOfCapitalAllowanceInsert"
                ClassIdRet.Direction = ParameterDirection.Output
                CoId_param.Value = sCompanyID
                ClassId_param.Value = .Rows(i).Item(3)
                Description_param.Value = .Rows(i).Item(3)
                IntAR_param.Value = .Rows(i).Item(4)
                AnnualAR_param.Value = .Rows(i).Item(5)

                clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sp_name, CoId_param, ClassId_param, Description_param, IntAR_param, AnnualAR_param, ClassIdRet)
            Next
        End With

    End Sub
#End Region

#Region " SERVER INFORMATION "

    ''' <summary>
    ''' Appends one row to the server table of the theme XML, holding the network flag, server name,
    ''' login and password. It then rewrites the whole file with its schema, so the file's other
    ''' tables are kept.
    ''' </summary>
    Private Sub CreateNewServer(ByRef inForm As W_NewCompany)
        Dim DtServer As New DataTable
        Dim DataRowS As DataRow
        Dim StrXMLPath As String
        Dim FsDefaultValue As FileStream
        Dim dsCombo As New DataSet

        ' Same file that get_serverInfo reads; the two paths must match.
        StrXMLPath = Application.StartupPath & "\FMerge_theme.xml"
        FsDefaultValue = New FileStream(StrXMLPath, FileMode.Open)

        Try

            dsCombo.ReadXml(FsDefaultValue)
            FsDefaultValue.Close()

            DtServer = dsCombo.Tables(dsCombo.Tables.IndexOf("M_MimetiaServer"))
            ' The row is created from the same table found by IndexOf, reached back through its
            ' DataSet by name.
            DataRowS = DtServer.DataSet.Tables("M_MimetiaServer").NewRow

            With DataRowS

                If inForm.rbtnNetwork.Checked = True Then
                    .Item("IsNetwork") = True
                Else
                    .Item("IsNetwork") = False
                End If

                .Item("ServerName") = inForm.txtServerName.Text
                .Item("UserId") = inForm.txtServerUserId.Text
                .Item("UserPassword") = inForm.txtServerPassword.Text
            End With

            ' Insert record for company info into table 
            DtServer.DataSet.Tables("M_MimetiaServer").Rows.Add(DataRowS)

            ' Writing with the schema keeps the column types when the file is read back.
            dsCombo.WriteXml(StrXMLPath, XmlWriteMode.WriteSchema)

        Catch ex As Exception
            FsDefaultValue.Close()
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Sub

    ''' <summary>
    ''' Maps 1..6 to the six account grids, in the order CreateAccountCode walks them.
    ''' </summary>
    Private Function get_AccGrid(ByRef inform As W_NewCompany, ByVal item As Integer) As FMerge_DataGridView

        Select Case item
            Case 1
                Return inform.dgvNonDeductPD
            Case 2
                Return inform.dgvNonDeductTD
            Case 3
                Return inform.dgvDeferredIncome
            Case 4
                Return inform.dgvDoubleNonTax
            Case 5
                Return inform.dgvDeferredExpenditure
            Case 6
                Return inform.dgvNonBusinessIncome
        End Select

    End Function

    ''' <summary>
    ''' Returns True when the server table in the theme XML has at least one row. gf_SaveRecord uses
    ''' a False result to decide whether to write one.
    ''' </summary>
    Public Function get_serverInfo() As Boolean
        Dim DtServer As New DataTable
        Dim StrXMLPath As String
        Dim FsDefaultValue As FileStream
        Dim dsCombo As New DataSet
        Dim DataRowS As DataRow

        StrXMLPath = Application.StartupPath & "\FMerge_theme.xml"
        FsDefaultValue = New FileStream(StrXMLPath, FileMode.Open)

        Try

            dsCombo.ReadXml(FsDefaultValue)
            ' The stream is closed right after the read; from here on the DataSet holds the data.
            FsDefaultValue.Close()

            DtServer = dsCombo.Tables(dsCombo.Tables.IndexOf("M_MimetiaServer"))

            If DtServer.Rows.Count > 0 Then
                DataRowS = DtServer.Rows(0)
                get_serverInfo = True
            Else
                get_serverInfo = False
            End If

        Catch ex As Exception
            FsDefaultValue.Close()
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Function

#End Region

#Region " Insert AR_M_BizSource "
    ''' <summary>
    ''' Adds one fixed business-source row ('system', 'Combine') for the new company through a plain
    ''' SQL insert run by gf_ExecuteDataset. Single quotes in the company ID are doubled before it
    ''' is placed in the literal. Any exception is caught and dropped, so gf_SaveRecord continues
    ''' whether or not the row is written.
    ''' </summary>
    Private Function pf_InsertAR_BizSource(ByRef sCompanyID As String) As Boolean

        Dim strSQL As String
        Try
            strSQL = "INSERT INTO M_AR_BizSource(CompanyID, Code, Description, IsSystem, PioneerStatus) " & _
                     "SELECT '" & Replace(sCompanyID, "'", "''") & "', 'system', 'Combine', 1, 0"

            clsConnection.gf_ExecuteDataset(strSQL)

        Catch ex As Exception
        End Try

    End Function

#End Region

#Region "Create User Access Grant "

    ''' <summary>
    ''' Grants access to the new company: login 1 in group 1 and login 2 in group 2. Every other
    ''' login already listed in group 2 for any company also gets group 2 for this one. For example,
    ''' if logins 5 and 7 each hold group 2 on three companies, two extra rows are inserted.
    ''' </summary>
    Private Function pf_AssignUserGroup(ByVal sCompanyID As String) As Boolean

        Dim dsLogin As New DataSet
        Dim dsWriteGroup As DataSet
        Dim sSafeCompanyID As String = Replace(sCompanyID, "'", "''")

        Try

            dsLogin = clsConnection.gf_ExecuteDataset("Insert INTO M_UserGroup_Access(GroupId, CompanyId, LoginId) VALUES ('" & "1" & "', '" & sSafeCompanyID & "','" & "1" & "' ) ")
            dsLogin.Dispose()

            dsLogin = clsConnection.gf_ExecuteDataset("Insert INTO M_UserGroup_Access(GroupId, CompanyId, LoginId) VALUES ('" & "2" & "', '" & sSafeCompanyID & "','" & "2" & "' ) ")
            dsLogin.Dispose()

            ' Runs after the two fixed inserts and excludes logins 1 and 2, so they are not
            ' inserted twice. DISTINCT keeps one row per login even when a login has group 2
            ' access to many companies.
            dsLogin = clsConnection.gf_ExecuteDataset("SELECT DISTINCT LoginId FROM M_UserGroup_Access WITH (NOLOCK) WHERE LoginId <> 1 AND LoginId <>2 AND GroupId=2")

            If dsLogin.Tables(0).Rows.Count > 0 Then
                For i As Integer = 0 To dsLogin.Tables(0).Rows.Count - 1
                    ' Each remaining login gets its own insert for the new company.
                    dsWriteGroup = clsConnection.gf_ExecuteDataset("Insert INTO M_UserGroup_Access(GroupId, CompanyId, LoginId) VALUES ('" & "2" & "', '" & sSafeCompanyID & "','" & dsLogin.Tables(0).Rows(i)("LoginId") & "')")
                Next
            End If

            ' Reached only when every insert succeeded.
            Return True

        Catch ex As Exception
            pf_AssignUserGroup = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

#End Region

#Region "Audit Trail GroupFile Maintenance"

    ''' <summary>
    ''' Records a "Create" action for the company, with the class's UserName, through
    ''' Finproc_Sys_AuditTrial_GroupFileInsert. It returns True unless the call throws, in which
    ''' case it returns False without reporting the error. The ID goes into an Int parameter, so the
    ''' text from CreateNewCompany must be numeric.
    ''' </summary>
    Private Function gf_AuditTrialGroupFileInsert(ByRef sCompanyID As String, ByRef sCompanyName As String, ByRef sRemarks As String, ByRef sAction As String) As Boolean

        Dim sp_Name As String = ""
        Dim aAction As SqlParameter
        Dim aRemarks As SqlParameter
        Dim aCompanyID As SqlParameter
        Dim aCompanyName As SqlParameter
        Dim aUserName As SqlParameter

        Try
            ' Success is assumed up front and is overturned only in the Catch block.
            gf_AuditTrialGroupFileInsert = True

            sp_Name = "Finproc_Sys_AuditTrial_GroupFileInsert"

            aCompanyID = New SqlParameter("@CompanyID", SqlDbType.Int)
            aCompanyName = New SqlParameter("@CompanyName", SqlDbType.NVarChar, 255)
            aUserName = New SqlParameter("@UserName", SqlDbType.NVarChar, 255)
            aRemarks = New SqlParameter("@Remarks", SqlDbType.NVarChar, 500)
            aAction = New SqlParameter("@Action", SqlDbType.NVarChar, 50)

            aCompanyID.Value = sCompanyID
            aCompanyName.Value = sCompanyName
            aUserName.Value = UserName
            aRemarks.Value = sRemarks
            aAction.Value = sAction

            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sp_Name, aCompanyID, aCompanyName, aUserName, aRemarks, aAction)


        Catch ex As Exception
            gf_AuditTrialGroupFileInsert = False
        End Try
    End Function

#End Region

End Class
