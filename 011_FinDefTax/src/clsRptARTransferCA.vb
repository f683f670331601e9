' Produces the Transfer of CA listing over a range of periods, optionally narrowed to one business
' source. gf_IntializeForm prepares the from-period and to-period lookups and the business source
' lookup. gf_ProcessReport takes the chosen period strings and the business source lookup from its
' caller. It sends them, with the current year and company, to the listing procedure and shows the
' result in the main MDI window.
Imports DrateTix
Imports System.Windows.Forms

Public Class clsRptARTransferCA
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
    ''' Both period lookups use the same shared initializer, each with its own label. The business
    ''' source lookup is set up through the shared AR transaction initializer.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef lblFromPeriod As Label, ByRef cboFromPeriod As FMerge_LookUp, _
	                                    ByRef lblToPeriod As Label, ByRef cboToPeriod As FMerge_LookUp, _
										ByRef cboBizSource As FMerge_LookUp) As Boolean
        Try
            'initialize the period 
            clsARExtended.gs_ARRptInitializePeriod(cboFromPeriod, lblFromPeriod)
            clsARExtended.gs_ARRptInitializePeriod(cboToPeriod, lblToPeriod)
            clsARExtended.gs_ARTranxInitializeBiz(cboBizSource, False, True)


        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function
	''' <summary>
	''' The periods arrive as plain strings rather than being read from lookups, so the caller
	''' decides which period values are sent.
	''' </summary>
	Public Sub gf_ProcessReport(ByRef sFromPeriod As String, ByRef sToPeriod As String, ByRef cboBizSource As FMerge_LookUp)
		Dim dsReportData As DataSet

        Dim paramYear As SqlClient.SqlParameter
        Dim paramFromPeriod As SqlClient.SqlParameter
        Dim paramToPeriod As SqlClient.SqlParameter
        Dim paramCompany As SqlClient.SqlParameter
        Dim paramBizSource As SqlClient.SqlParameter


        Dim stReportTitle As String
        Dim stReportLayoutName As String
        Dim stTableName As String
	Try
        paramYear = New SqlClient.SqlParameter("@sYear", SqlDbType.NVarChar, 20)
        paramFromPeriod = New SqlClient.SqlParameter("@sFromPeriod", SqlDbType.NVarChar, 20)
        paramToPeriod = New SqlClient.SqlParameter("@sToPeriod", SqlDbType.NVarChar, 20)
        paramCompany = New SqlClient.SqlParameter("@sCompanyID", SqlDbType.NVarChar, 20)
        ' The business source is an Int parameter, so the code read from the lookup must be
        ' numeric text.
        paramBizSource = New SqlClient.SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.Int)


        stReportTitle = "Transfer of CA Listing"
        stReportLayoutName = "Rpt_AR_TransferCA.rdlc"
        stTableName = "DS_Temp_Rpt_QuanliyingSummary"
        paramYear.Value = gCurrentYear

        ' In Visual Basic a Nothing string compares equal to "", so a Nothing period goes to the
        ' Else branch and is sent as an empty string rather than left unset.
        If sFromPeriod <> "" Then
            paramFromPeriod.Value = sFromPeriod
        Else
            paramFromPeriod.Value = ""
        End If

        If sToPeriod <> "" Then
            paramToPeriod.Value = sToPeriod
        Else
            paramToPeriod.Value = ""
        End If
        paramCompany.Value = gCompanyID

        ' A blank business source lookup sends 0. For example, a lookup showing only spaces trims
        ' to "" and takes the Else branch.
        If cboBizSource.Text.Trim() <> "" Then
            paramBizSource.Value = cboBizSource.Text("Fin_AR_BizSource_Code")
        Else
            paramBizSource.Value = 0
        End If


        dsReportData = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.StoredProcedure, "Finproc_Rpt_AR_TransferCAListing", _
                        paramYear, paramFromPeriod, paramToPeriod, paramCompany, paramBizSource)

        ' No empty-result check is made, so the report opens even when the procedure returns no
        ' rows.
        clsData.ShowForm(gclsReport.gf_ExecuteReport(dsReportData, stReportTitle, stTableName, stReportLayoutName, gCompanyName), My.Forms.mdiMain)
       
	Catch ex As Exception
		gclsError.gf_ErrorHandler(ex)

	End Try


    End Sub

    
End Class
