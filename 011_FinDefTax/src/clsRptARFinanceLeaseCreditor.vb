' Runs the finance lease creditor report, optionally narrowed to asset items. The public
' gf_IntializeForm overload sets up the period and gives both asset-item lookups the same
' company-filtered query. gf_Validate checks the period and the item choices for the selected
' mode. gf_ProcessReport turns the All, range or specific radio button into a from/to code pair.
' It then runs Finproc_Rpt_AR_FinanceLeaseCreditor and opens the report. The parameterless clsData
' overrides are empty and return their type's default value.
Option Explicit On
Option Strict On

Imports DrateTix
Imports System.Data.SqlClient

Public Class clsRptARFinanceLeaseCreditor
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
    ''' Sets up the period first, then applies the same asset-item configuration to both combos. The
    ''' private overload has no Try of its own, so its exceptions are reported here with the extra
    ''' True argument.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef lblPeriod As Label, ByRef cboPeriod As FMerge_LookUp, _
                                     ByRef cboFromAssetItem As FMerge_LookUp, _
                                     ByRef cboToAssetType As FMerge_LookUp) As Boolean
        Try
            'Initialize Period Label and combo box
            clsARExtended.gs_ARRptInitializePeriod(cboPeriod, lblPeriod)
            gf_IntializeForm(cboFromAssetItem)
            gf_IntializeForm(cboToAssetType)
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Configures a lookup to list the company's asset items whose TypeOfFinancingCode is FINTYPE3,
    ''' ordered by Code, returning Description. The query, WHERE clause and ORDER BY are set as
    ''' separate pieces on the control.
    ''' </summary>
    Private Overloads Function gf_IntializeForm(ByRef cboAssetItem As FMerge_LookUp) As Boolean
        With cboAssetItem
            .ConnectionString = clsConnection.strConnection
            .SetQuerry = "SELECT Fin_AR_Item_Code, Code, Description " & _
                         "FROM M_AR_AssetItem WITH (NOLOCK) "
            ' Single quotes in gCompanyID are doubled before the value is placed in the literal.
            ' For example, an ID of A'B becomes 'A''B' in the WHERE text.
            .WhereClause = "WHERE CompanyID = '" & Replace(gCompanyID, "'", "''") & "' " & _
                           "AND TypeOfFinancingCode = 'FINTYPE3'"
            .OrderBy = "ORDER BY Code"
            .ReturnValue = "Description"
        End With
    End Function
    ''' <summary>
    ''' Clears old errors, then checks in order: the period (required unless gTransactionYearType is
    ''' "YEAR"), then the item combos for the checked mode. It returns at the first failure, so only
    ''' one control is flagged at a time.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef ErrorProvider As ErrorProvider, _
                               ByRef cboPeriod As FMerge_LookUp, _
                               ByRef rdnrange As RadioButton, ByRef rdnspecific As RadioButton, _
                               ByRef cboFromAssetItem As FMerge_LookUp, _
                               ByRef cboToAssetItem As FMerge_LookUp) As Boolean
        Try
            ErrorProvider.Clear()
            gf_Validate = True
            If gTransactionYearType <> "YEAR" Then
                If cboPeriod.Text.Trim = "" Then
                    ErrorProvider.SetError(cboPeriod, clsError.resourcesError.GetString("InvARPeriod"))
                    Return False
                End If
            End If
            ' Range mode needs both bounds. A blank From is reported before To is looked at.
            If rdnrange.Checked Then
                If cboFromAssetItem.Text.Trim = "" Then
                    ErrorProvider.SetError(cboFromAssetItem, clsError.resourcesError.GetString("InvalidAssetItemDesc"))
                    Return False
                End If
                If cboToAssetItem.Text.Trim = "" Then
                    ErrorProvider.SetError(cboToAssetItem, clsError.resourcesError.GetString("InvalidAssetItemDesc"))
                    Return False
                End If
            End If

            ' Specific mode needs only the From combo, because that single item is later used as
            ' both bounds. When All is checked, neither block runs and only the period is checked.
            If rdnspecific.Checked Then
                If cboFromAssetItem.Text.Trim = "" Then
                    ErrorProvider.SetError(cboFromAssetItem, clsError.resourcesError.GetString("InvalidAssetItemDesc"))
                    Return False
                End If

            End If

        Catch ex As Exception
            ' An exception is reported and counts as a failed validation.
            gclsError.gf_ErrorHandler(ex)
            Return False
        End Try
    End Function

    Public Sub gf_ProcessReport(ByRef inForm As Rpt_AR_FinanceLeaseCreditor)
        Dim rptDataSet As DataSet
        Dim rptTitle, rptPath, rptDataSource As String
        Dim sqlPrmYear As SqlParameter
        Dim sqlPrmPeriod As SqlParameter
        Dim sqlPrmCompanyID As SqlParameter
        Dim sqlPFromItemCode As SqlParameter
        Dim sqlPrmToItemCode As SqlParameter
        Dim sqlPrmReturnResult As SqlParameter
        Try
            sqlPrmYear = New SqlParameter("@sYear", SqlDbType.NVarChar, 20)
            sqlPrmPeriod = New SqlParameter("@sPeriod", SqlDbType.NVarChar, 20)
            sqlPrmCompanyID = New SqlParameter("@sCompanyID", SqlDbType.NVarChar, 20)
            sqlPFromItemCode = New SqlParameter("@sFromItemCode", SqlDbType.NVarChar, 20)
            sqlPrmToItemCode = New SqlParameter("@sToItemCode", SqlDbType.NVarChar, 20)
            sqlPrmReturnResult = New SqlParameter("@bReturnResult", SqlDbType.Bit)

            rptTitle = "AR Finance Lease Creditor"
            rptPath = "Rpt_AR_FinanceLeaseCreditor.rdlc"
            rptDataSource = "DS_Temp_Rpt_QuanliyingSummary"
            sqlPrmYear.Value = gCurrentYear
            ' Year and company come from globals, and the period is the lookup's text for its
            ' FiscalMonth column.
            sqlPrmPeriod.Value = inForm.cboPeriod.Text("FiscalMonth")
            sqlPrmCompanyID.Value = gCompanyID

            ' For All, an empty string to 20 lower-case z, which is the parameter size, is meant to span every
            ' code. If no button is checked, both item values stay unset.
            If inForm.rdnAll.Checked Then
                sqlPFromItemCode.Value = ""
                sqlPrmToItemCode.Value = "zzzzzzzzzzzzzzzzzzzz"
            ElseIf inForm.rdnrange.Checked Then
                ' Range mode sends the Code column of each combo, even though the lookups'
                ' ReturnValue is Description.
                sqlPFromItemCode.Value = inForm.cboFromAssetItem.Text("Code")
                sqlPrmToItemCode.Value = inForm.cboToAssetItem.Text("Code")
            ElseIf inForm.rdnspecific.Checked Then
                ' Specific mode sends the same From code as both bounds. For example, code A01
                ' becomes A01 to A01, which narrows the report to that one item.
                sqlPFromItemCode.Value = inForm.cboFromAssetItem.Text("Code")
                sqlPrmToItemCode.Value = inForm.cboFromAssetItem.Text("Code")
            End If

            ' @bReturnResult is always 1.
            sqlPrmReturnResult.Value = 1

            rptDataSet = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.StoredProcedure, _
                                                          "Finproc_Rpt_AR_FinanceLeaseCreditor", _
                                                          New SqlParameter() {sqlPrmYear, _
                                                                              sqlPrmPeriod, _
                                                                              sqlPrmCompanyID, _
                                                                              sqlPFromItemCode, _
                                                                              sqlPrmToItemCode, _
                                                                              sqlPrmReturnResult})
            ' No row check is made, so an empty result still opens the report. Any failure goes to
            ' the catch below.
            ShowForm(gclsReport.gf_ExecuteReport(rptDataSet, rptTitle, rptDataSource, rptPath, gCompanyName), mdiMain)
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
        End Try
    End Sub
End Class
