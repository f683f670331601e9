Imports DrateTix
Imports System.Windows.Forms

Public Class clsRptARTaxationSummary
    Inherits clsData
    ''' <summary>
    ''' With no value assigned, this override returns False, the default for Boolean; the other
    ''' Boolean overrides here behave the same way.
    ''' </summary>
    Public Overrides Function gf_DeleteRecord() As Boolean

    End Function

    Public Overrides Function gf_IntializeForm() As Boolean

    End Function

    ''' <summary>
    ''' With no value assigned, this override returns Nothing, the default for a DataSet.
    ''' </summary>
    Public Overrides Function gf_RetrieveRecord() As System.Data.DataSet

    End Function

    Public Overrides Function gf_SaveRecord() As Boolean

    End Function

    Public Overrides Function gf_Validate() As Boolean

    End Function
    ''' <summary>
    ''' Runs the deferred taxation movement summary for the current year, chosen period and company.
    ''' There is no row check, so an empty result still opens the report.
    ''' </summary>
    Public Sub gf_ProcessReport(ByRef inForm As Rpt_AR_TaxationSummary)
		Dim dsReportData As DataSet

        Dim paramYear As SqlClient.SqlParameter
        Dim paramPeriod As SqlClient.SqlParameter
        Dim paramCompany As SqlClient.SqlParameter

        Dim paramBizSrc As SqlClient.SqlParameter
        Dim parambReturnResult As SqlClient.SqlParameter
        Dim paramReturnEquity As SqlClient.SqlParameter
        Dim stReportTitle As String
        Dim stReportLayoutName As String
        Dim stTableName As String
    Try
        ' The year, period and company parameters are NVarChar with a maximum length of 20.
        paramYear = New SqlClient.SqlParameter("@sYear", SqlDbType.NVarChar, 20)
        paramPeriod = New SqlClient.SqlParameter("@sPeriod", SqlDbType.NVarChar, 20)
        paramCompany = New SqlClient.SqlParameter("@sCompanyID", SqlDbType.NVarChar, 20)

        paramBizSrc = New SqlClient.SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.Int)
        parambReturnResult = New SqlClient.SqlParameter("@bReturnResult", SqlDbType.Bit)
        paramReturnEquity = New SqlClient.SqlParameter("@bReturnEquity", SqlDbType.Bit)

        stReportTitle = "AR Deferred taxation movement summary"
        ' The layout file and the stored procedure called below share the name
        ' Rpt_AR_ScheduleP1Summary, so this taxation screen displays that summary.
        stReportLayoutName = "Rpt_AR_ScheduleP1Summary.rdlc"
        stTableName = "DS_Temp_Rpt_QuanliyingSummary"

        paramYear.Value = gCurrentYear
        ' The period is read from cboPeriod through its Text member with the key FiscalMonth, not
        ' from a plain text value.
        paramPeriod.Value = inForm.cboPeriod.Text("FiscalMonth")
        paramCompany.Value = gCompanyID

        ' The three fixed inputs are always sent from this screen as follows: business source 0,
        ' @bReturnResult 1 and @bReturnEquity 0.
        paramBizSrc.Value = 0
        parambReturnResult.Value = 1
        paramReturnEquity.Value = 0


        ' The dataset returned here goes to the report builder unchanged, with no filtering or row
        ' count check.
        dsReportData = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.StoredProcedure, "Finproc_Rpt_AR_ScheduleP1Summary", _
                        paramYear, paramPeriod, paramCompany, paramBizSrc, parambReturnResult, paramReturnEquity)

        ' The built report opens with mdiMain as its parent form.
        clsData.ShowForm(gclsReport.gf_ExecuteReport(dsReportData, stReportTitle, stTableName, stReportLayoutName, gCompanyName), My.Forms.mdiMain)
      
	Catch ex As Exception
		' Any exception from building the parameters, querying or building the report goes here,
		' and no report is shown.
		gclsError.gf_ErrorHandler(ex)

	End Try


    End Sub
End Class
