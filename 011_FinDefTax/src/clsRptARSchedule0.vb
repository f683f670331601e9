' Drives the AR Schedule O reconciliation of income tax expenses report. gf_IntializeForm fills
' the period lookup and its label. gf_Validate requires a period unless the transaction year type
' is "YEAR". gf_ProcessReport runs the Schedule O stored procedure for the chosen fiscal month,
' the current year and the current company, with two fixed flags. It then shows the result in the
' main MDI window.
Imports DrateTix
Imports System.Windows.Forms

Public Class clsRptARSchedule0
    Inherits clsData
    Public Overrides Function gf_DeleteRecord() As Boolean

    End Function

    Public Overrides Function gf_IntializeForm() As Boolean

    End Function

    Public Overrides Function gf_RetrieveRecord() As System.Data.DataSet

    End Function

    Public Overrides Function gf_SaveRecord() As Boolean

    End Function

    Public Overrides Function gf_Validate() As Boolean

    End Function
    ''' <summary>
    ''' Delegates entirely to the shared AR period initializer, which also receives the label.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef lblPeriod As Label, ByRef cboPeriod As FMerge_LookUp) As Boolean
        Try
            'initialize the period 
            clsARExtended.gs_ARRptInitializePeriod(cboPeriod, lblPeriod)

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function
    ''' <summary>
    ''' Clears earlier error markers before checking, so only the current result is shown. An
    ''' exception is reported and returns False.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef ErrorProvider As ErrorProvider, ByRef cboPeriod As FMerge_LookUp) As Boolean
        Try
            'Validate the fields on this page
            ErrorProvider.Clear()

            gf_Validate = True
            'Period
            If gTransactionYearType <> "YEAR" Then
                If cboPeriod.Text.Trim() = "" Then
                    ErrorProvider.SetError(cboPeriod, clsError.resourcesError.GetString("InvARPeriod"))
                    gf_Validate = False
                    Exit Function
                End If

            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
            gf_Validate = False
        End Try
    End Function
    ''' <summary>
    ''' Reads only the period from the form. Year and company come from the globals gCurrentYear and
    ''' gCompanyID.
    ''' </summary>
    Public Sub gf_ProcessReport(ByRef inForm As Rpt_AR_Schedule0)
		Dim dsReportData As DataSet

        Dim paramYear As SqlClient.SqlParameter
        Dim paramPeriod As SqlClient.SqlParameter
        Dim paramCompany As SqlClient.SqlParameter

        Dim paramBizSrc As SqlClient.SqlParameter
        Dim parambReturnResult As SqlClient.SqlParameter

        Dim stReportTitle As String
        Dim stReportLayoutName As String
        Dim stTableName As String
    Try
        paramYear = New SqlClient.SqlParameter("@sYear", SqlDbType.NVarChar, 20)
        paramPeriod = New SqlClient.SqlParameter("@sPeriod", SqlDbType.NVarChar, 20)
        paramCompany = New SqlClient.SqlParameter("@sCompanyID", SqlDbType.NVarChar, 20)
        ' Business source is an Int and @bReturnResult is a Bit, unlike the NVarChar text
        ' parameters above.
        paramBizSrc = New SqlClient.SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.Int)
        parambReturnResult = New SqlClient.SqlParameter("@bReturnResult", SqlDbType.Bit)


        stReportTitle = "AR Reconcilation of Income Tax Expensese"
        stReportLayoutName = "Rpt_AR_ScheduleO.rdlc"
        stTableName = "DS_Temp_Rpt_QuanliyingSummary"

        paramYear.Value = gCurrentYear
        paramPeriod.Value = inForm.cboPeriod.Text("FiscalMonth")
        paramCompany.Value = gCompanyID
        ' Both values are fixed here, so this report always runs with business source 0 and
        ' bReturnResult 1, whatever the form shows.
        paramBizSrc.Value = 0
        parambReturnResult.Value = 1


        dsReportData = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.StoredProcedure, "Finproc_Rpt_AR_ScheduleO", _
                        paramYear, paramPeriod, paramCompany, paramBizSrc, parambReturnResult)


        ' The returned dataset goes to the viewer without a row-count check, so an empty result
        ' still opens a report window.
        clsData.ShowForm(gclsReport.gf_ExecuteReport(dsReportData, stReportTitle, stTableName, stReportLayoutName, gCompanyName), My.Forms.mdiMain)
      
	Catch ex As Exception
		gclsError.gf_ErrorHandler(ex)

	End Try


    End Sub
End Class
