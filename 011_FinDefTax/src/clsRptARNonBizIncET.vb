' Produces the AR non-business income error tracking report. gf_ProcessReport takes the fiscal
' month from the calling form's period lookup and pairs it with the global current year and
' company ID. It passes these to a stored procedure and opens the rendered report inside the main
' MDI window. An empty result and any exception are both reported through gclsError instead of
' being thrown to the caller.
Imports System.Windows.Forms
Imports DrateTix

Public Class clsRptARNonBizIncET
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
    Public Sub gf_ProcessReport(ByRef inForm As Rpt_AR_NonBizIncET)
        Dim dsReportData As DataSet

        Dim paramYear As SqlClient.SqlParameter
        Dim paramPeriod As SqlClient.SqlParameter
        Dim paramCompany As SqlClient.SqlParameter


        Dim stReportTitle As String
        Dim stReportLayoutName As String
        Dim stTableName As String
        Try

            ' All three parameters are NVarChar(20), so year, period and company all reach the
            ' procedure as text.
            paramYear = New SqlClient.SqlParameter("@sYear", SqlDbType.NVarChar, 20)
            paramPeriod = New SqlClient.SqlParameter("@sPeriod", SqlDbType.NVarChar, 20)
            paramCompany = New SqlClient.SqlParameter("@sCompanyID", SqlDbType.NVarChar, 20)

            stReportTitle = "AR Non-Business Income Error Tracking"
            stReportLayoutName = "Rpt_AR_NonBizIncET.rdlc"
            ' Every report class in this set passes this same table name to gf_ExecuteReport along
            ' with its own layout file.
            stTableName = "DS_Temp_Rpt_QuanliyingSummary"
            paramYear.Value = gCurrentYear
            paramPeriod.Value = inForm.cboPeriod.Text("FiscalMonth")
            paramCompany.Value = gCompanyID


            dsReportData = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.StoredProcedure, "Finproc_Rpt_AR_NonBizIncErrTrack", _
                            paramYear, paramPeriod, paramCompany)
            ' The report is shown only when the first table has at least one row. A dataset with
            ' no tables, or a first table with zero rows, raises the rptPeriodNoRecord information
            ' message instead.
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
