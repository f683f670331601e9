Imports System.Data.SqlClient

''' <summary>
''' The report engine of the old-generation Rpt_* launch screens: fills their period (and item
''' description) lists and runs their report through gclsReport, as the Rpt_AR_* controllers do.
''' A report the current version also has runs the current version's procedure for every business
''' source; the others run the Finproc_Rpt_* procedure of their own table.
''' </summary>
Public Class clsReport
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

    'Purpose          : to load the period and item description lists of a report screen
    'Parameter        : Report form
    Public Overloads Function gf_IntializeForm(ByVal inForm As Form) As Boolean
        ' One dataset variable is reused for the period list and then for each item description
        ' list, and every list gets its own freshly queried table.
        Dim DS As DataSet
        Dim cmbPeriod As ComboBox
        Dim cmbItem As ComboBox
        Dim sTable As String

        ' Any failure, such as a missing control or a failed query, goes to the error handler, and
        ' the function then returns its default value, False.
        Try
            'disable close button
            clsCloseButtonRemove.Disable(inForm)

            ' Casting to int orders periods numerically, so "10" follows "9" rather than "1".
            DS = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, "Select FiscalMonth From M_Period Where CompanyID = @CompanyID AND FiscalYear = @FiscalYear Order by CAST(FiscalMonth AS int)",
                                                     New SqlParameter("@CompanyID", gCompanyID), New SqlParameter("@FiscalYear", gCurrentYear))
            ' Controls.Find searches nested containers too, and (0) takes the first match. A
            ' screen without this combo throws here, and the Catch turns that into a False result.
            cmbPeriod = inForm.Controls.Find("cmbFromPeriod", True)(0)
            With cmbPeriod
                .DropDownStyle = ComboBoxStyle.DropDownList
                ' The data source is set before the member names, which both use the query's only
                ' column, FiscalMonth, so the text shown and the selected value are the same
                ' period string.
                .DataSource = DS.Tables(0)
                .DisplayMember = DS.Tables(0).Columns(0).ToString
                .ValueMember = DS.Tables(0).Columns(0).ToString
            End With

            ' Year-type companies have no period choice: the hidden combo holds the year's last period.
            If gTransactionYearType = "YEAR" Then
                cmbPeriod.Visible = False
                ' gf_LoadReport reads this combo's Text as @sPeriod, so even when hidden the combo
                ' still supplies the period the report runs for.
                cmbPeriod.Text = clsExtended.retrieveMaxPeriod("")
            End If

            ' The temporary-difference reports choose a range of account descriptions of their table.
            sTable = ItemTable(inForm.Name)
            ' Forms not listed in ItemTable get an empty name and skip the description lists.
            If sTable <> "" Then
                ' Each combo is bound to its own dataset from a separate query rather than to one
                ' shared table, so choosing the "from" item does not move the "to" item.
                For Each sName As String In New String() {"cmbItemDescription1", "cmbItemDescription2"}
                    ' sTable is joined into the SQL text, but it only ever holds one of
                    ' ItemTable's fixed table names. Company and year go in as parameters.
                    DS = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, "Select DISTINCT B.Description From " & sTable & " A INNER JOIN M_AccCode B ON A.AccCode = B.AccCode Where A.CompanyID = @CompanyID AND A.FiscalYear = @FiscalYear ORDER BY B.Description",
                                                             New SqlParameter("@CompanyID", gCompanyID), New SqlParameter("@FiscalYear", gCurrentYear))
                    cmbItem = inForm.Controls.Find(sName, True)(0)
                    With cmbItem
                        .DropDownStyle = ComboBoxStyle.DropDownList
                        .DataSource = DS.Tables(0)
                        .DisplayMember = DS.Tables(0).Columns(0).ToString
                        .ValueMember = DS.Tables(0).Columns(0).ToString
                    End With
                Next
            End If
            ' True is set only after both the period list and any item lists are bound.
            gf_IntializeForm = True
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Runs the report of the screen for the current year and the chosen period. The computed
    ''' schedules (capital allowance, Schedule O) pass bCompute; their procedures compute them on
    ''' every run.
    ''' </summary>
    Public Function gf_LoadReport(ByVal inForm As Form, Optional ByVal bCompute As Boolean = False) As Boolean
        Dim DS As DataSet
        Dim sProcedure As String = ""
        Dim sReportName As String = ""
        Dim sReportPath As String = ""
        Dim Params As New List(Of SqlParameter)
        Dim prmYear As SqlParameter
        Dim prmPeriod As SqlParameter
        Dim prmCompanyID As SqlParameter

        Try
            ' All three parameters are NVarChar(20), so the year, period and company ID reach
            ' every procedure as strings.
            prmYear = New SqlParameter("@sYear", SqlDbType.NVarChar, 20)
            prmPeriod = New SqlParameter("@sPeriod", SqlDbType.NVarChar, 20)
            prmCompanyID = New SqlParameter("@sCompanyID", SqlDbType.NVarChar, 20)
            prmYear.Value = gCurrentYear
            ' This is the combo's display text: the chosen period, or the hidden maximum period
            ' for year-type companies.
            prmPeriod.Value = inForm.Controls.Find("cmbFromPeriod", True)(0).Text
            prmCompanyID.Value = gCompanyID
            Params.Add(prmYear)
            Params.Add(prmPeriod)
            Params.Add(prmCompanyID)

            ' The form name picks the procedure, the report title and the .rdlc file. Some cases
            ' also add parameters after the three common ones.
            Select Case inForm.Name
                ' This schedule gets only the year, period and company parameters, with no
                ' business-source or result flags.
                Case "Rpt_CapitalAllowance"
                    sProcedure = "Finproc_Rpt_AR_ScheduleCapitalAllowances_V2"
                    sReportName = "Schedule of Capital Allowances"
                    sReportPath = "Rpt_AR_ScheduleCapitalAllowance.rdlc"
                Case "Rpt_CapitalAllowanceSum"
                    sProcedure = "Finproc_Rpt_AR_SummaryeCapitalAllowances"
                    sReportName = "Summary of Capital Allowances"
                    sReportPath = "Rpt_CapitalAllowanceSum.rdlc"
                    AddAllSources(Params)
                Case "Rpt_ChargeableIncome"
                    sProcedure = "Finproc_Rpt_AR_ComputationIncome"
                    sReportName = "Computation of Chargeable Income"
                    sReportPath = "Rpt_AR_ComputationIncome.rdlc"
                    AddAllSources(Params)
                Case "Rpt_CurrentTaxationLiabilities"
                    sProcedure = "Finproc_Rpt_AR_CurrentTaxationLiabilities"
                    sReportName = "Current Taxation Liabilities"
                    sReportPath = "Rpt_AR_CurrentTaxationLiabilities.rdlc"
                    AddAllSources(Params)
                Case "Rpt_DeferredTaxationSum"
                    sProcedure = "Finproc_Rpt_AR_ScheduleP1"
                    sReportName = "Deferred Taxation"
                    sReportPath = "Rpt_AR_ScheduleP1.rdlc"
                    AddAllSources(Params)
                    Params.Add(New SqlParameter("@bReturnEquity", False))
                    ' The summary flag is the Checked state of rdnSummary, so this screen must
                    ' contain that radio button or Find(...)(0) throws.
                    Params.Add(New SqlParameter("@bSummary", CType(inForm.Controls.Find("rdnSummary", True)(0), RadioButton).Checked))
                Case "Rpt_TaxationSummary"
                    sProcedure = "Finproc_Rpt_AR_ScheduleP1Summary"
                    sReportName = "Taxation Summary"
                    sReportPath = "Rpt_AR_ScheduleP1Summary.rdlc"
                    AddAllSources(Params)
                    Params.Add(New SqlParameter("@bReturnEquity", False))
                Case "Rpt_EquityMovementDetailsSummary"
                    sProcedure = "Finproc_Rpt_AR_EquityComponents_Summary_Movement"
                    sReportName = "Equity Movement Summary"
                    sReportPath = "Rpt_AR_EquityMovementDetailsSummary.rdlc"
                    AddAllSources(Params)
                Case "Rpt_Schedule0"
                    sProcedure = "Finproc_Rpt_AR_ScheduleO"
                    sReportName = "Schedule O"
                    sReportPath = "Rpt_AR_ScheduleO.rdlc"
                    AddAllSources(Params)
                Case "Rpt_JStatutoryIncET"
                    sProcedure = "Finproc_Rpt_AR_JStatutoryIncET"
                    sReportName = "Statutory Income Error Tracking"
                    sReportPath = "Rpt_AR_JStatutoryIncET.rdlc"
                Case "Rpt_NonBizIncET"
                    sProcedure = "Finproc_Rpt_AR_NonBizIncErrTrack"
                    sReportName = "Non Business Income Error Tracking"
                    sReportPath = "Rpt_AR_NonBizIncET.rdlc"
                ' These four screens build their names from the form name, e.g. Rpt_DeferredIncome
                ' runs Finproc_Rpt_DeferredIncome with Rpt_DeferredIncome.rdlc. They pass the item
                ' range chosen in the two combos filled by gf_IntializeForm.
                Case "Rpt_DeferredIncome", "Rpt_ExpendituresUnrealisedGain", "Rpt_NonBusinessIncome", "Rpt_NonDeductibleExpensesTD"
                    sProcedure = "Finproc_" & inForm.Name
                    sReportName = inForm.Text
                    sReportPath = inForm.Name & ".rdlc"
                    Params.Add(New SqlParameter("@sFromItemDesc", inForm.Controls.Find("cmbItemDescription1", True)(0).Text))
                    Params.Add(New SqlParameter("@sToItemDesc", inForm.Controls.Find("cmbItemDescription2", True)(0).Text))
                ' T_ErrorReport does not follow the Rpt_ naming, so its procedure is fixed while
                ' its file still follows the form name.
                Case "T_ErrorReport"
                    sProcedure = "Finproc_Process_ErrorReport"
                    sReportName = inForm.Text
                    sReportPath = inForm.Name & ".rdlc"
                Case Else
                    ' Section 108, tax written down and the incentive summaries: Rpt_X(Summary) runs Finproc_Rpt_X.
                    sProcedure = "Finproc_" & inForm.Name.Replace("Summary", "")
                    sReportName = inForm.Text
                    sReportPath = inForm.Name & ".rdlc"
            End Select

            ' The parameter list, in the order built above, goes to the stored procedure chosen by
            ' the Select Case.
            DS = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.StoredProcedure, sProcedure, Params.ToArray())

            ' Every report is bound under the same dataset name, so each .rdlc must declare that
            ' name. The resulting form is shown inside mdiMain.
            ShowForm(gclsReport.gf_ExecuteReport(DS, sReportName, "DS_Temp_Rpt_QuanliyingSummary", sReportPath, gCompanyName), mdiMain)
            gf_LoadReport = True
        Catch ex As Exception
            ' Errors here pass False to the handler, unlike form initialisation which passes True.
            ' The function then returns False.
            gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Function

    ' Every business source, with the rows returned.
    Private Sub AddAllSources(ByVal Params As List(Of SqlParameter))
        ' CObj makes the (name, value) constructor be chosen, so 0 is sent as the parameter value
        ' instead of being taken as a SqlDbType.
        Params.Add(New SqlParameter("@Fin_AR_BizSource_Code", CObj(0)))
        ' Asks the procedure to return its rows, which gf_LoadReport then binds to the report.
        Params.Add(New SqlParameter("@bReturnResult", True))
    End Sub

    ' The old table behind a temporary-difference report screen.
    Private Function ItemTable(ByVal sFormName As String) As String
        ' Only the four temporary-difference screens map to a table. Every other name falls
        ' through to the empty result.
        Select Case sFormName
            Case "Rpt_DeferredIncome" : Return "Trx_DeferredIncomeTD"
            Case "Rpt_ExpendituresUnrealisedGain" : Return "Trx_ExpendituresUnrealizedGain"
            Case "Rpt_NonBusinessIncome" : Return "Trx_NonBusinessIncome"
            Case "Rpt_NonDeductibleExpensesTD" : Return "Trx_NonDeductableExpensesTD"
        End Select
        Return ""
    End Function

End Class
