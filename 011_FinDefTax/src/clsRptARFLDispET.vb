' Produces the finance lease disposal error-tracking report for the current company, fiscal year
' and chosen period. gf_ProcessReport binds three parameters and runs
' Finproc_Rpt_AR_FLDispETReport. It opens the report only when the first returned table has rows,
' and otherwise shows the rptPeriodNoRecord information message. The parameterless clsData
' overrides are empty and return their type's default value.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Public Class clsRptARFLDispET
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
    ''' This report takes no year-to-date flag, so only company, year and period go to the
    ''' procedure.
    ''' </summary>
    Public Sub gf_ProcessReport(ByRef inForm As Rpt_AR_FLDispET)
        Dim sqlPrmYear As SqlParameter
        Dim sqlPrmPeriod As SqlParameter
        Dim sqlPrmCompanyID As SqlParameter
        Dim rptDataSet As DataSet
        Dim rptTitle, rptPath, rptDataSource As String
        Try
            sqlPrmCompanyID = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            sqlPrmYear = New SqlParameter("@FiscalYear", SqlDbType.NVarChar, 20)
            sqlPrmPeriod = New SqlParameter("@FiscalMonth", SqlDbType.NVarChar, 20)

            rptTitle = "AR Finance Lease Disposal Error Tracking"
            rptPath = "Rpt_AR_FLDispET.rdlc"
            rptDataSource = "DS_Temp_Rpt_QuanliyingSummary"
            sqlPrmCompanyID.Value = gCompanyID
            sqlPrmYear.Value = gCurrentYear
            ' The period is the lookup's text for its FiscalMonth column.
            sqlPrmPeriod.Value = inForm.cboPeriod.Text("FiscalMonth")

            rptDataSet = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.StoredProcedure, _
                                                          "Finproc_Rpt_AR_FLDispETReport", _
                                                          New SqlParameter() {sqlPrmCompanyID, _
                                                                              sqlPrmYear, _
                                                                              sqlPrmPeriod})
            ' Only Tables(0) is checked for rows, though the whole DataSet goes to the report. A
            ' missing table and an empty table both end in the same message.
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
            ' If the call returns Nothing, reading .Tables throws and the exception is reported
            ' here like any other failure.
            gclsError.gf_ErrorHandler(ex)
        End Try
    End Sub
End Class
