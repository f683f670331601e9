' Runs the detailed equity components deferred taxation movement report. The gf_IntializeForm
' overload prepares the period label and lookup, and the gf_Validate overload checks that a period
' is chosen. gf_ProcessReport binds six parameters, runs Finproc_Rpt_AR_EquityComponents_Movement
' and opens the result under mdiMain. Company and year come from globals, and only the period is
' read from the form. The parameterless clsData overrides are empty and return their type's
' default value.
Option Explicit On
Option Strict On

Imports DrateTix
Imports System.Data.SqlClient

Public Class clsRptAREquityMovement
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
    ''' Period setup is delegated to clsARExtended. An exception is reported through gf_ErrorHandler
    ''' with its extra True argument rather than rethrown.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef lblPeriod As Label, ByRef cboPeriod As FMerge_LookUp) As Boolean
        Try
            'Initialize Period Label and combo box
            clsARExtended.gs_ARRptInitializePeriod(cboPeriod, lblPeriod)
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function
    ''' <summary>
    ''' Returns True unless a check fails. The ErrorProvider is cleared first so that marks from an
    ''' earlier attempt disappear. A blank period is an error only when gTransactionYearType isn't
    ''' "YEAR", so in YEAR mode an empty combo passes. Text is trimmed, which means a value made
    ''' only of spaces counts as blank.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef ErrorProvider As ErrorProvider, _
                               ByRef cboPeriod As FMerge_LookUp) As Boolean
        Try
            ErrorProvider.Clear()
            gf_Validate = True
            If gTransactionYearType <> "YEAR" Then
                If cboPeriod.Text.Trim = "" Then
                    ErrorProvider.SetError(cboPeriod, clsError.resourcesError.GetString("InvARPeriod"))
                    Return False
                End If
            End If
        Catch ex As Exception
            ' An exception is reported and treated as a failed validation.
            gclsError.gf_ErrorHandler(ex)
            Return False
        End Try
    End Function

    Public Sub gf_ProcessReport(ByRef inForm As Rpt_AR_EquityMovement)
        Dim sqlPrmYear As SqlParameter
        Dim sqlPrmPeriod As SqlParameter
        Dim sqlPrmCompanyID As SqlParameter
        Dim rptDataSet As DataSet
        Dim rptTitle, rptPath, rptDataSource As String
        Dim sqlPFromItemCode As SqlParameter
        Dim sqlPrmToItemCode As SqlParameter
        Dim sqlPrmReturnResult As SqlParameter
        Try
            sqlPrmYear = New SqlParameter("@sYear", SqlDbType.NVarChar, 20)
            sqlPrmPeriod = New SqlParameter("@sPeriod", SqlDbType.NVarChar, 20)
            sqlPrmCompanyID = New SqlParameter("@sCompanyID", SqlDbType.NVarChar, 20)
            sqlPFromItemCode = New SqlParameter("@sFromItemDesc", SqlDbType.NVarChar, 20)
            sqlPrmToItemCode = New SqlParameter("@sToItemDesc", SqlDbType.NVarChar, 20)
            sqlPrmReturnResult = New SqlParameter("@bReturnResult", SqlDbType.Bit)

            rptPath = "Rpt_AR_EquityMovement.rdlc"
            rptTitle = "AR Deferred Taxation Movement - Equity Components (Detail)"
            rptDataSource = "DS_Temp_Rpt_QuanliyingSummary"
            sqlPrmYear.Value = gCurrentYear
            sqlPrmPeriod.Value = inForm.cboPeriod.Text("FiscalMonth")
            sqlPrmCompanyID.Value = gCompanyID
            ' The item-description bounds are fixed here and never read from the form. The lower
            ' bound is "1" and the upper bound is a long run of upper-case Z, so every run sends
            ' the same pair.
            sqlPFromItemCode.Value = "1"
            sqlPrmToItemCode.Value = "ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ"
            ' @bReturnResult is always 1 for this report.
            sqlPrmReturnResult.Value = 1


            rptDataSet = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.StoredProcedure, _
                                                          "Finproc_Rpt_AR_EquityComponents_Movement", _
                                                          New SqlParameter() {sqlPrmYear, _
                                                                              sqlPrmPeriod, _
                                                                              sqlPrmCompanyID, _
                                                                              sqlPFromItemCode, _
                                                                              sqlPrmToItemCode, _
                                                                              sqlPrmReturnResult})

            ' No row check is made here, unlike the error-tracking reports, so an empty result
            ' still opens the report.
            ShowForm(gclsReport.gf_ExecuteReport(rptDataSet, rptTitle, rptDataSource, rptPath, gCompanyName), mdiMain)
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
        End Try
    End Sub

End Class
