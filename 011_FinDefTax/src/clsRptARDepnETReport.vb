' Produces the depreciation charges error-tracking report for the current company, fiscal year and
' chosen period. Year-to-date or single-period mode comes from the form. gf_ProcessReport binds
' four parameters and runs Finproc_Rpt_AR_DepnETReport. It opens the report only when the first
' returned table holds rows, and otherwise shows the rptPeriodNoRecord message. The parameterless
' clsData overrides are empty and return their type's default value.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Public Class clsRptARDepnETReport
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
    Public Sub gf_ProcessReport(ByRef inForm As Rpt_AR_DepnETReport)
        Dim sqlPrmYear As SqlParameter
        Dim sqlPrmPeriod As SqlParameter
        Dim sqlPrmCompanyID As SqlParameter
        Dim sqlPrmIsYTD As SqlParameter
        Dim rptDataSet As DataSet
        Dim rptTitle, rptPath, rptDataSource As String
        Try
            sqlPrmCompanyID = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            sqlPrmYear = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            sqlPrmPeriod = New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)
            sqlPrmIsYTD = New SqlParameter("@IsYTD", SqlDbType.Bit)

            rptTitle = "AR Depreciation Charges Error Tracking"
            rptPath = "Rpt_AR_DepnETReport.rdlc"
            rptDataSource = "DS_Temp_Rpt_QuanliyingSummary"
            sqlPrmCompanyID.Value = gCompanyID
            sqlPrmYear.Value = gCurrentYear
            sqlPrmPeriod.Value = inForm.cboPeriod.Text("FiscalMonth")
            ' The radio button's Checked Boolean goes straight into the Bit parameter, so checked
            ' sends 1 and unchecked sends 0.
            sqlPrmIsYTD.Value = inForm.rbtnYTD.Checked

            rptDataSet = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.StoredProcedure, _
                                                          "Finproc_Rpt_AR_DepnETReport", _
                                                          New SqlParameter() {sqlPrmCompanyID, _
                                                                              sqlPrmYear, _
                                                                              sqlPrmPeriod, _
                                                                              sqlPrmIsYTD})
            ' Only Tables(0) is tested, but the whole DataSet is passed to the report. One table
            ' with zero rows and no table at all both lead to the same information message instead
            ' of an empty report.
            With rptDataSet
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            ShowForm(gclsReport.gf_ExecuteReport(rptDataSet, rptTitle, rptDataSource, rptPath, gCompanyName), mdiMain)
                        Else
                            gclsError.gf_ErrorHandler("rptPeriodNoRecord", MessageBoxButtons.OK, MessageBoxIcon.Information, True)
                        End If
                    End With
                Else
                    gclsError.gf_ErrorHandler("rptPeriodNoRecord", MessageBoxButtons.OK, MessageBoxIcon.Information, True)
                End If
            End With
        Catch ex As Exception
            ' If the procedure call returns Nothing, reading .Tables throws and the exception
            ' lands here along with any other failure.
            gclsError.gf_ErrorHandler(ex)
        End Try
    End Sub
End Class
