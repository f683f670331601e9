''' <summary>
''' Runs the AR balancing allowances and charges report for the current company, year and a chosen
''' period. gf_ProcessReport turns the form's radio buttons into a from/to item-code range, calls a
''' stored procedure with that range and a result flag, and hands the data set to the shared report
''' runner for display. The record overrides inherited from clsData are empty, so the Boolean ones
''' return False and gf_RetrieveRecord returns Nothing.
''' </summary>
Public Class clsRptARBalancingAllowanceCharges
    Inherits clsData

    Public Overrides Function gf_IntializeForm() As Boolean
    End Function

    Public Overrides Function gf_Validate() As Boolean
    End Function

    Public Overrides Function gf_DeleteRecord() As Boolean
    End Function

    Public Overrides Function gf_RetrieveRecord() As System.Data.DataSet

        Return Nothing

    End Function

    Public Overrides Function gf_SaveRecord() As Boolean
    End Function


    ''' <summary>
    ''' The three radio buttons are tested in order, and the first checked one sets the range; if
    ''' none is checked, both item-code parameters are left without a value.
    ''' </summary>
    Public Sub gf_ProcessReport(ByRef inForm As Rpt_AR_BalancingAllowanceCharges)
        Try

            Dim paramFiscalYear As New SqlClient.SqlParameter("@sYear", SqlDbType.NVarChar, 20)
            Dim paramFiscalPeriod As New SqlClient.SqlParameter("@sPeriod", SqlDbType.NVarChar, 20)
            Dim paramCompanyID As New SqlClient.SqlParameter("@sCompanyID", SqlDbType.NVarChar, 20)
            Dim paramFromItemCode As New SqlClient.SqlParameter("@sFromItemCode", SqlDbType.NVarChar, 20)
            Dim paramToItemCode As New SqlClient.SqlParameter("@sToItemCode", SqlDbType.NVarChar, 20)
            Dim paramReturnResult As New SqlClient.SqlParameter("@bReturnResult", SqlDbType.Bit)

            Dim sReportTitle As String = "AR Balancing Allowances / Charges"
            Dim sReportFile As String = "Rpt_AR_BalancingAllowanceCharges.rdlc"
            Dim sReportDataSet As String = "DS_Temp_Rpt_QuanliyingSummary"

            paramFiscalYear.Value = gCurrentYear
            paramFiscalPeriod.Value = inForm.cboPeriod.Text("FiscalMonth")
            paramCompanyID.Value = gCompanyID

            ' All passes fixed bounds: an empty string and twenty "z" characters, which fill the whole
            ' 20-character parameter.
            If inForm.rdnAll.Checked = True Then
                paramFromItemCode.Value = ""
                paramToItemCode.Value = "zzzzzzzzzzzzzzzzzzzz"
            ElseIf inForm.rdnrange.Checked = True Then
                ' A range takes its upper bound from the second lookup, so a "to" code lower than
                ' the "from" code gives bounds in reverse order.
                paramFromItemCode.Value = inForm.cboFromAssetItem.Text("Code")
                paramToItemCode.Value = inForm.cboToAssetItem.Text("Code")
            ElseIf inForm.rdnspecific.Checked = True Then
                ' Specific reuses the "from" lookup for both bounds, so the range covers a single
                ' item code, for example "A01" to "A01".
                paramFromItemCode.Value = inForm.cboFromAssetItem.Text("Code")
                paramToItemCode.Value = inForm.cboFromAssetItem.Text("Code")
            End If

            ' The Bit flag is always sent as 1 (true), whatever the selection.
            paramReturnResult.Value = 1

            Dim dsReportData As DataSet

            dsReportData = gf_ExecuteStoredProcedureDataSet(CommandType.StoredProcedure,
                                                     "Finproc_Rpt_AR_BalancingAllowanceCharges",
                                                     paramFiscalYear,
                                                     paramFiscalPeriod,
                                                     paramCompanyID,
                                                     paramFromItemCode,
                                                     paramToItemCode,
                                                     paramReturnResult)
            ' The returned data set is bound under the data set name set above and titled with the
            ' fixed report title.
            clsData.ShowForm(gclsReport.gf_ExecuteReport(dsReportData, sReportTitle, sReportDataSet, sReportFile, gCompanyName), mdiMain)

        Catch ex As System.Exception
            ' Exceptions from any step, including the procedure call, end up here and no report is
            ' shown.
            gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Sub
End Class
