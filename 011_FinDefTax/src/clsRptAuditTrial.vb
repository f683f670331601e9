' Drives the audit trail report. Setup gives the user lookup a plain query and gives the form
' lookup the Finproc_Rpt_Sys_Audit_Trial procedure called with IsReport False and empty filters,
' so it lists form descriptions to choose from. Processing calls the same procedure with IsReport
' True and the trimmed user and form texts as filters, then hands the result to the shared report
' runner and shows the resulting form inside the main window.
Imports System.Data.SqlClient
Imports System.Windows

Public Class clsRptAuditTrial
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
    Overloads Function gf_IntializeForm(ByRef cboUser As DrateTix.FMerge_LookUp, _
                              ByRef cboMenu As DrateTix.FMerge_LookUp) As Boolean
        Try
            With cboUser
                .ConnectionString = clsConnection.strConnection
                .SetQuerry = "SELECT LoginId, UserLogin, UserName FROM M_User WITH (NOLOCK)"
                ' Excludes the login whose LoginId is '1' from the user choices.
                .WhereClause = "WHERE LoginId <> '1'"
                .OrderBy = "ORDER BY UserName "
                ' The lookup returns UserName, which is the text later passed as the @UserName
                ' filter.
                .ReturnValue = "UserName"
            End With

            ' These parameters must match the ones gf_ProcessReport sends to the same procedure;
            ' here IsReport False and blank filters make it return the list of form descriptions.
            Dim paramCompanyID As New SqlParameter("@CompanyID", SqlDbType.Int)
            Dim paramIsReport As New SqlParameter("@IsReport", SqlDbType.Bit)
            Dim paramUserName As New SqlParameter("@UserName", SqlDbType.NVarChar, 150)
            Dim paramFormDescription As New SqlParameter("@FormDescription", SqlDbType.NVarChar, 200)

            paramCompanyID.Value = gCompanyID
            paramIsReport.Value = False
            paramUserName.Value = ""
            paramFormDescription.Value = ""

            ' The query type is set before SetQuerry so the name is treated as a stored procedure,
            ' not as SQL text.
            cboMenu.QuerryType = DrateTix.FMerge_LookUp.intQuerryType.StoredProcedures
            With cboMenu
                .ConnectionString = clsConnection.strConnection
                .SetQuerry = "Finproc_Rpt_Sys_Audit_Trial"
                .SQLParam(paramCompanyID, paramIsReport, paramUserName, paramFormDescription)
                .ReturnValue = "FormDescription"
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
        End Try
    End Function

    Sub gf_ProcessReport(ByRef ErrorProvider As ErrorProvider, ByRef MdiMain As Form, ByRef cboUser As DrateTix.FMerge_LookUp, ByRef cboMenu As DrateTix.FMerge_LookUp)
        Try
            ErrorProvider.Clear()

            Dim paramCompanyID As New SqlParameter("@CompanyID", SqlDbType.Int)
            Dim paramIsReport As New SqlParameter("@IsReport", SqlDbType.Bit)
            Dim paramUserName As New SqlParameter("@UserName", SqlDbType.NVarChar, 150)
            Dim paramFormDescription As New SqlParameter("@FormDescription", SqlDbType.NVarChar, 200)

            Dim ReportCaption As String = "Audit Trail Report"
            Dim ReportName As String = "Rpt_Sys_AuditTrial.rdlc"
            Dim ReportDataMember As String = "DS_Temp_Rpt_QuanliyingSummary"
            Dim CompanyName As String = gCompanyName
            paramCompanyID.Value = gCompanyID
            paramIsReport.Value = True
            ' The filters are the visible lookup texts, trimmed; an untouched lookup sends an
            ' empty string.
            paramUserName.Value = cboUser.Text.Trim
            paramFormDescription.Value = cboMenu.Text.Trim
            Dim ds As System.Data.DataSet = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.StoredProcedure, _
                                                                             "Finproc_Rpt_Sys_Audit_Trial", _
                                                                             paramCompanyID, paramIsReport, _
                                                                             paramUserName, _
                                                                             paramFormDescription)
            ' The report is rendered only when the procedure returned a result table; a table with
            ' no rows is still shown.
            If ds.Tables.Count > 0 Then
                clsData.ShowForm(gclsReport.gf_ExecuteReport(ds, ReportCaption, ReportDataMember, ReportName, gCompanyName), MdiMain)
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
        End Try
    End Sub
#End Region
   
End Class
