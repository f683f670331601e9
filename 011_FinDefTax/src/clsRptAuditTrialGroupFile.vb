' Drives the group-file variant of the audit trail report, filtered only by user. Setup configures
' the user lookup with the same query, exclusion and return column as the main audit trail report.
' Processing sends the trimmed user text as the only argument to
' Finproc_Rpt_Sys_AuditTrial_GroupFile. It then renders the result with the shared report runner
' and shows it in the main window.
Imports System.Data.SqlClient
Imports System.Windows

Public Class clsRptAuditTrialGroupFile
    Inherits clsData

#Region "Implementations"

    ''' <summary>
    ''' Empty required override; the report uses the overloads below.
    ''' </summary>
    Public Overrides Function gf_DeleteRecord() As Boolean

    End Function
    Public Overrides Function gf_IntializeForm() As Boolean

    End Function
    Public Overrides Function gf_RetrieveRecord() As System.Data.DataSet
        Return Nothing
    End Function

    Public Overrides Function gf_SaveRecord() As Boolean

    End Function
    Public Overrides Function gf_Validate() As Boolean

    End Function

#End Region

#Region "INITIAL FORM"
    ''' <summary>
    ''' Intialize form 
    ''' </summary>
    ''' <returns>Boolean value describle this function is succeed or not</returns>
    Overloads Function gf_IntializeForm(ByRef cboUser As DrateTix.FMerge_LookUp) As Boolean
        Try
            With cboUser
                .ConnectionString = clsConnection.strConnection
                .SetQuerry = "SELECT LoginId, UserLogin, UserName FROM M_User WITH (NOLOCK)"
                ' Excludes the login whose LoginId is '1', matching the main audit trail report's
                ' user list.
                .WhereClause = "WHERE LoginId <> '1'"
                .OrderBy = "ORDER BY UserName "
                .ReturnValue = "UserName"
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
        End Try
    End Function

    Sub gf_ProcessReport(ByRef ErrorProvider As ErrorProvider, ByRef MdiMain As Form, ByRef cboUser As DrateTix.FMerge_LookUp)
        Try
            ErrorProvider.Clear()

            ' @UserName is the only parameter; unlike the main audit trail report, no company ID
            ' is sent.
            Dim paramUserName As New SqlParameter("@UserName", SqlDbType.NVarChar, 150)

            Dim ReportCaption As String = "Audit Trail (Group File) Report"
            Dim ReportName As String = "Rpt_Sys_AuditTrial_GroupFile.rdlc"
            Dim ReportDataMember As String = "DS_Temp_Rpt_QuanliyingSummary"
            Dim CompanyName As String = ""
            ' An untouched lookup sends an empty string as the user filter.
            paramUserName.Value = cboUser.Text.Trim
            Dim ds As System.Data.DataSet = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.StoredProcedure, _
                                                                             "Finproc_Rpt_Sys_AuditTrial_GroupFile", _
                                                                             paramUserName)

            ' The report is shown only if the procedure produced a result table; the company name
            ' comes from the global value.
            If ds.Tables.Count > 0 Then
                clsData.ShowForm(gclsReport.gf_ExecuteReport(ds, ReportCaption, ReportDataMember, ReportName, gCompanyName), MdiMain)
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
        End Try
    End Sub
#End Region

End Class
