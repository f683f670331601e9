' Produces the statutory income error-tracking report for the current company, fiscal year and
' chosen period. gf_ProcessReport binds three parameters and runs Finproc_Rpt_AR_JStatutoryIncET.
' It opens the report only when the first returned table has rows, and otherwise shows the
' rptPeriodNoRecord information message. The parameterless clsData overrides are empty and return
' their type's default value.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Public Class clsRptARJStatutoryIncET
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
    ''' Apart from the period, which is read from the form's lookup as its FiscalMonth text, every
    ''' input comes from globals.
    ''' </summary>
    Public Sub gf_ProcessReport(ByRef inForm As Rpt_AR_JStatutoryIncET)
        Dim sqlPrmYear As SqlParameter
        Dim sqlPrmPeriod As SqlParameter
        Dim sqlPrmCompanyID As SqlParameter
        Dim rptDataSet As DataSet
        Dim rptTitle, rptPath, rptDataSource As String
        Try
            sqlPrmYear = New SqlParameter("@sYear", SqlDbType.NVarChar, 20)
            sqlPrmPeriod = New SqlParameter("@sPeriod", SqlDbType.NVarChar, 20)
            sqlPrmCompanyID = New SqlParameter("@sCompanyID", SqlDbType.NVarChar, 20)

            rptTitle = "AR Statutory Income Error Tracking"
            rptPath = "Rpt_AR_JStatutoryIncET.rdlc"
            rptDataSource = "DS_Temp_Rpt_QuanliyingSummary"
            sqlPrmYear.Value = gCurrentYear
            sqlPrmPeriod.Value = inForm.cboPeriod.Text("FiscalMonth")
            sqlPrmCompanyID.Value = gCompanyID

            rptDataSet = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.StoredProcedure, _
                                                          "Finproc_Rpt_AR_JStatutoryIncET", _
                                                          New SqlParameter() {sqlPrmYear, _
                                                                              sqlPrmPeriod, _
                                                                              sqlPrmCompanyID})
            ' Only Tables(0) decides whether the report opens, though all tables are passed on. A
            ' missing table and a table with zero rows both produce the same message.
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
            ' A Nothing result from the call makes .Tables throw, and that exception is reported
            ' here along with any other failure.
            gclsError.gf_ErrorHandler(ex)
        End Try
    End Sub
End Class
