''' <summary>
''' Runs the AR additions and adjustments error-tracking report. gf_ProcessReport reads the period
''' from the form and calls a stored procedure for the current company and year. The resulting data
''' set goes to gclsReport.gf_ExecuteReport, and its result is passed with mdiMain to
''' clsData.ShowForm. The inherited record overrides are left empty, so the Boolean ones return
''' False and gf_RetrieveRecord returns Nothing.
''' </summary>
Public Class clsRptARAdditionAdjET

    Inherits clsData

    Public Overrides Function gf_IntializeForm() As Boolean
    End Function

    Public Overrides Function gf_Validate() As Boolean
    End Function

    Public Overrides Function gf_DeleteRecord() As Boolean
    End Function

    Public Overrides Function gf_RetrieveRecord() As System.Data.DataSet

        Return Nothing

    End Function

    Public Overrides Function gf_SaveRecord() As Boolean
    End Function

    Public Sub gf_ProcessReport(ByRef inForm As Rpt_AR_AdditionAdjET)
        Try

            Dim paramCompanyID As New SqlClient.SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            Dim paramFinYear As New SqlClient.SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            Dim paramFinPeriod As New SqlClient.SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)

            Dim sReportTitle As String = "AR Additions & Adj Error Tracking"
            Dim sReportFile As String = "Rpt_AR_AdditionAdjET.rdlc"
            Dim sReportDataSet As String = "DS_Temp_Rpt_QuanliyingSummary"

            paramCompanyID.Value = gCompanyID
            paramFinYear.Value = gCurrentYear
            ' Only the period comes from the form; company and year come from the globals
            ' gCompanyID and gCurrentYear, so the report always runs for the current year.
            paramFinPeriod.Value = inForm.cboPeriod.Text("FiscalMonth")

            Dim dsReportData As DataSet

            ' The procedure's result is used as-is; it is bound to the report under the data set
            ' name above.
            dsReportData = gf_ExecuteStoredProcedureDataSet(CommandType.StoredProcedure,
                                                     "Finproc_Rpt_AR_AdditionsAdjETReport",
                                                     paramCompanyID,
                                                     paramFinYear,
                                                     paramFinPeriod)
            clsData.ShowForm(gclsReport.gf_ExecuteReport(dsReportData, sReportTitle, sReportDataSet, sReportFile, gCompanyName), mdiMain)
        Catch ex As System.Exception
            ' Any exception from building parameters, running the procedure or showing the report
            ' ends the method here, so no report is shown.
            gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Sub

End Class
