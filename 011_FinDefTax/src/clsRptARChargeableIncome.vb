''' <summary>
''' Runs the AR computation of chargeable income report. The gf_IntializeForm overload sets up the
''' period and business source lookups. The gf_Validate overload checks the period when the year
''' type is not "YEAR", and checks the business source only when a specific source is chosen.
''' gf_ProcessReport maps the All/specific choice to a business source key and passes it to the
''' computation procedure. The parameterless overrides inherited from clsData are empty, so the
''' Boolean ones return False and gf_RetrieveRecord returns Nothing.
''' </summary>
Public Class clsRptARChargeableIncome
    Inherits clsData

    Public Overrides Function gf_IntializeForm() As Boolean

    End Function

    Public Overloads Function gf_IntializeForm(ByRef lblPeriod As System.Windows.Forms.Label, _
                                     ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                     ByRef cboBizSource As DrateTix.FMerge_LookUp) As Boolean
        Try
            gs_ARRptInitializePeriod(cboPeriod, lblPeriod)
            ' Both Boolean arguments passed to gs_ARTranxInitializeBiz are True; what they select
            ' is decided by that routine.
            gs_ARTranxInitializeBiz(cboBizSource, True, True)
        Catch ex As System.Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Only the specific radio button is passed in, because the business source matters only then;
    ''' with All checked, an empty business source lookup still passes.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef ErrorProvider As System.Windows.Forms.ErrorProvider, _
                                ByRef cboPeriod As DrateTix.FMerge_LookUp, _
                                ByRef rdnspecific As System.Windows.Forms.RadioButton, _
                                ByRef cboBizSource As DrateTix.FMerge_LookUp) As Boolean
        Try
            ErrorProvider.Clear()
            gf_Validate = True

            ' When gTransactionYearType is "YEAR", the period lookup is not checked at all, even
            ' if it is empty.
            If gTransactionYearType <> "YEAR" Then
                If cboPeriod.Text.Trim = "" Then
                    ErrorProvider.SetError(cboPeriod, resourcesError.GetString("InvARPeriod"))
                    gf_Validate = False
                    Exit Function
                End If
            End If

            If rdnspecific.Checked = True Then
                If Not gf_ARTranxValidatedBiz(ErrorProvider, cboBizSource) Then
                    gf_Validate = False
                    Exit Function
                End If
            End If

        Catch ex As System.Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_Validate = False
        End Try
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
    ''' Unlike the capital allowance report, the business source goes to the procedure as an Int
    ''' rather than NVarChar.
    ''' </summary>
    Public Sub gf_ProcessReport(ByRef inForm As Rpt_AR_ChargeableIncome)

        Try

            Dim paramFiscalYear As New SqlClient.SqlParameter("@sYear", SqlDbType.NVarChar, 20)
            Dim paramFiscalPeriod As New SqlClient.SqlParameter("@sPeriod", SqlDbType.NVarChar, 20)
            Dim paramCompanyID As New SqlClient.SqlParameter("@sCompanyID", SqlDbType.NVarChar, 20)
            Dim ParamBizSource As New SqlClient.SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.Int)
            Dim paramReturnResult As New SqlClient.SqlParameter("@bReturnResult", SqlDbType.Bit)

            Dim sReportTitle As String = "AR Computation of Chargeable Income"
            Dim sReportFile As String = "Rpt_AR_ComputationIncome.rdlc"
            Dim sReportDataSet As String = "DS_Temp_Rpt_QuanliyingSummary"

            paramFiscalYear.Value = gCurrentYear
            paramFiscalPeriod.Value = inForm.cboPeriod.Text("FiscalMonth")
            paramCompanyID.Value = gCompanyID
            ' All sends 0 as the business source key; specific sends the lookup's
            ' Fin_AR_BizSource_Code. If neither button is checked, the parameter has no value.
            If inForm.rdnAll.Checked = True Then
                ParamBizSource.Value = 0
            ElseIf inForm.rdnspecific.Checked = True Then
                ParamBizSource.Value = inForm.cboBizSource.Text("Fin_AR_BizSource_Code")
            End If

            ' The Bit flag @bReturnResult is always 1.
            paramReturnResult.Value = 1


            Dim dsReportData As DataSet

            dsReportData = gf_ExecuteStoredProcedureDataSet(CommandType.StoredProcedure,
                                                     "Finproc_Rpt_AR_ComputationIncome",
                                                     paramFiscalYear,
                                                     paramFiscalPeriod,
                                                     paramCompanyID,
                                                     ParamBizSource,
                                                     paramReturnResult)
            ' The data set is bound under the shared data set name and shown with the fixed title
            ' and the global company name.
            clsData.ShowForm(gclsReport.gf_ExecuteReport(dsReportData, sReportTitle, sReportDataSet, sReportFile, gCompanyName), mdiMain)

        Catch ex As System.Exception
            gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Sub
End Class
