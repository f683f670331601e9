''' <summary>
''' Runs the AR current taxation liabilities/(assets) report for the current company and year and
''' the period chosen on the form. gf_ProcessReport sends a fixed business source key of 0 and a
''' result flag of 1 to the stored procedure, then hands the data set to the shared report runner
''' for display. The inherited record overrides are empty, so the Boolean ones return False and
''' gf_RetrieveRecord returns Nothing.
''' </summary>
Public Class clsRptARCurrentTaxationLiabilities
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

    ''' <summary>
    ''' Only the period is read from the form; the form offers no business source choice here.
    ''' </summary>
    Public Sub gf_ProcessReport(ByRef inForm As Rpt_AR_CurrentTaxationLiabilities)

        Try
            Dim paramFiscalYear As New SqlClient.SqlParameter("@sYear", SqlDbType.NVarChar, 20)
            Dim paramFiscalPeriod As New SqlClient.SqlParameter("@sPeriod", SqlDbType.NVarChar, 20)
            Dim paramCompanyID As New SqlClient.SqlParameter("@sCompanyID", SqlDbType.NVarChar, 20)
            Dim ParamBizSource As New SqlClient.SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.Int)
            Dim paramReturnResult As New SqlClient.SqlParameter("@bReturnResult", SqlDbType.Bit)

            Dim sReportTitle As String = "AR Current Taxation Liabilities / (Assets)"
            Dim sReportFile As String = "Rpt_AR_CurrentTaxationLiabilities.rdlc"
            Dim sReportDataSet As String = "DS_Temp_Rpt_QuanliyingSummary"

            paramFiscalYear.Value = gCurrentYear
            paramFiscalPeriod.Value = inForm.cboPeriod.Text("FiscalMonth")
            paramCompanyID.Value = gCompanyID

            ' The business source is always 0, the same key the chargeable income report sends
            ' when All is checked. The Bit flag is always 1.
            ParamBizSource.Value = 0
            paramReturnResult.Value = 1


            Dim dsReportData As DataSet

            dsReportData = gf_ExecuteStoredProcedureDataSet(CommandType.StoredProcedure,
                                                     "Finproc_Rpt_AR_CurrentTaxationLiabilities",
                                                     paramFiscalYear,
                                                     paramFiscalPeriod,
                                                     paramCompanyID,
                                                     ParamBizSource,
                                                     paramReturnResult)
            ' Any failure in the procedure call or report display is caught below, and no report
            ' is shown.
            clsData.ShowForm(gclsReport.gf_ExecuteReport(dsReportData, sReportTitle, sReportDataSet, sReportFile, gCompanyName), mdiMain)

        Catch ex As System.Exception
            gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Sub
End Class
