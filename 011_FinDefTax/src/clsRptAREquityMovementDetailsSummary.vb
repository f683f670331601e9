' Produces the deferred taxation movement summary report for equity components, for the current
' company and fiscal year at the period chosen on the form. gf_ProcessReport binds five parameters
' and runs Finproc_Rpt_AR_EquityComponents_Summary_Movement. It then passes the DataSet, title,
' data source name and report file to gclsReport and shows the result under mdiMain. The
' parameterless clsData overrides have empty bodies and return their type's default value.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Public Class clsRptAREquityMovementDetailsSummary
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
    ''' Only the period comes from inForm, and year and company come from globals. The returned
    ''' DataSet opens whether or not it holds rows.
    ''' </summary>
    Public Sub gf_ProcessReport(ByRef inForm As Rpt_AR_EquityMovementDetailsSummary)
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


            rptTitle = "AR Deferred taxation movement summary"
            rptPath = "Rpt_AR_EquityMovementDetailsSummary.rdlc"
            rptDataSource = "DS_Temp_Rpt_QuanliyingSummary"
            sqlPrmYear.Value = gCurrentYear
            sqlPrmPeriod.Value = inForm.cboPeriod.Text("FiscalMonth")
            sqlPrmCompanyID.Value = gCompanyID
            ' The business-source code is fixed at 0. The variable named for YTD is bound to
            ' @bReturnResult and fixed at 1, so the user's choices never change either value.
            sqlPrmPrjID.Value = 0
            sqlPrmIsYTD.Value = 1
            rptDataSet = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.StoredProcedure, _
                                                          "Finproc_Rpt_AR_EquityComponents_Summary_Movement", _
                                                          New SqlParameter() {sqlPrmYear, _
                                                                              sqlPrmPeriod, _
                                                                              sqlPrmCompanyID, _
                                                                              sqlPrmPrjID, _
                                                                              sqlPrmIsYTD})
            ShowForm(gclsReport.gf_ExecuteReport(rptDataSet, rptTitle, rptDataSource, rptPath, gCompanyName), mdiMain)
        Catch ex As Exception
            ' Any exception from building, running or showing the report is passed to the shared
            ' error handler, and no form is opened.
            gclsError.gf_ErrorHandler(ex)
        End Try
    End Sub
End Class
