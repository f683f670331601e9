' Produces the AR qualifying and non-qualifying expenditure net carrying amount error tracking
' report. gf_ProcessReport takes the company ID, the current year and the fiscal month chosen on
' the form and runs a stored procedure with them. It opens the rendered report in the main MDI
' window only when rows come back.
Imports System.Windows.Forms
Imports DrateTix

Public Class clsRptARQualiNetCarryingET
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
    Public Sub gf_ProcessReport(ByRef inForm As Rpt_AR_QualiNetCarryingET)
        Dim dsReportData As DataSet

        Dim paramCompany As SqlClient.SqlParameter
        Dim paramYear As SqlClient.SqlParameter
        Dim paramPeriod As SqlClient.SqlParameter


        Dim stReportTitle As String
        Dim stReportLayoutName As String
        Dim stTableName As String
        Try


            ' These names are @CompanyID, @FiscalYear and @FiscalMonth rather than the @s-prefixed
            ' names used by the other AR reports here. They must match this procedure's own
            ' parameter names.
            paramCompany = New SqlClient.SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            paramYear = New SqlClient.SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            paramPeriod = New SqlClient.SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)


            stReportTitle = "AR Qualifying and Non Qualifying Expenditure Net Carrying Amount Error Tracking"
            stReportLayoutName = "Rpt_AR_QualiNetCarryingETReport.rdlc"
            stTableName = "DS_Temp_Rpt_QuanliyingSummary"


            paramCompany.Value = gCompanyID
            paramYear.Value = gCurrentYear
            ' The period is the FiscalMonth value of the form's current period lookup selection.
            paramPeriod.Value = inForm.cboPeriod.Text("FiscalMonth")

            ' Arguments are supplied in the order company, year, period.
            dsReportData = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.StoredProcedure, "Finproc_Rpt_AR_QualiNetCarryingETReport", _
                            paramCompany, paramYear, paramPeriod)
            ' An empty dataset or an empty first table gives the rptPeriodNoRecord message instead
            ' of an empty report.
            With dsReportData
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            clsData.ShowForm(gclsReport.gf_ExecuteReport(dsReportData, stReportTitle, stTableName, stReportLayoutName, gCompanyName), My.Forms.mdiMain)
                        Else
                            gclsError.gf_ErrorHandler("rptPeriodNoRecord", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If

                    End With
                Else
                    gclsError.gf_ErrorHandler("rptPeriodNoRecord", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End With
           
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)

        End Try
    End Sub
End Class
