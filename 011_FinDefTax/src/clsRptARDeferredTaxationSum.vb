' Builds and shows the deferred taxation movement report, which excludes the equity component. It
' covers the current company and fiscal year, at the period picked on the form. gf_ProcessReport
' fills five stored-procedure parameters and runs Finproc_Rpt_AR_ScheduleP1 through clsConnection.
' It then hands the resulting DataSet to gclsReport, and ShowForm opens the report under mdiMain.
' The parameterless clsData overrides have empty bodies, so each returns its type's default value.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Public Class clsRptARDeferredTaxationSum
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
    ''' <summary>
    ''' Year and company come from the globals gCurrentYear and gCompanyID, and only the period is
    ''' read from inForm. No row count is checked, so an empty result still opens the report.
    ''' </summary>
    Public Sub gf_ProcessReport(ByRef inForm As Rpt_AR_DeferredTaxationSum)
        Dim sqlPrmPrjID As SqlParameter
        Dim sqlPrmYear As SqlParameter
        Dim sqlPrmPeriod As SqlParameter
        Dim sqlPrmCompanyID As SqlParameter
        Dim sqlPrmIsYTD As SqlParameter
        Dim rptDataSet As DataSet
        Dim rptTitle, rptPath, rptDataSource As String
        Try
            sqlPrmYear = New SqlParameter("@sYear", SqlDbType.NVarChar, 20)
            sqlPrmPeriod = New SqlParameter("@sPeriod", SqlDbType.NVarChar, 20)
            sqlPrmCompanyID = New SqlParameter("@sCompanyID", SqlDbType.NVarChar, 20)
            sqlPrmPrjID = New SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.Int)
            sqlPrmIsYTD = New SqlParameter("@bReturnResult", SqlDbType.Bit)


            rptTitle = "AR Deferred taxation movement (exclude equity component) - (Detail)"
            rptPath = "Rpt_AR_ScheduleP1.rdlc"
            rptDataSource = "DS_Temp_Rpt_QuanliyingSummary"
            sqlPrmYear.Value = gCurrentYear
            sqlPrmPeriod.Value = inForm.cboPeriod.Text("FiscalMonth")
            sqlPrmCompanyID.Value = gCompanyID
            ' The business-source code is fixed at 0. The variable named for YTD is bound to
            ' @bReturnResult and fixed at 1, so neither value depends on anything the user picks.
            sqlPrmPrjID.Value = 0
            sqlPrmIsYTD.Value = 1
            rptDataSet = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.StoredProcedure, _
                                                          "Finproc_Rpt_AR_ScheduleP1", _
                                                          New SqlParameter() {sqlPrmYear, _
                                                                              sqlPrmPeriod, _
                                                                              sqlPrmCompanyID, _
                                                                              sqlPrmPrjID, _
                                                                              sqlPrmIsYTD})
            ShowForm(gclsReport.gf_ExecuteReport(rptDataSet, rptTitle, rptDataSource, rptPath, gCompanyName), mdiMain)
        Catch ex As Exception
            ' Any failure while building parameters, running the procedure or opening the report
            ' ends here and goes to the shared error handler, and no report form is shown.
            gclsError.gf_ErrorHandler(ex)
        End Try
    End Sub
End Class
