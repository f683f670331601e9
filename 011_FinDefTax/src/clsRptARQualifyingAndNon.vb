' Drives the AR qualifying and non-qualifying expenditures summary screen. The gf_IntializeForm
' overloads bind the period, asset item and detail-level lookups to their data. The gf_Validate
' overloads check the matching controls and mark the first blank one through an ErrorProvider.
' gf_ProcessReport reads the selected codes from the form and runs a nine-parameter stored
' procedure. The result is always handed to the report viewer in the main MDI window. The form is
' expected to call the initializers first, so that the lookups have data to select from before
' validation and reporting.
Imports System.Windows.Forms
Imports DrateTix

Public Class clsRptARQualifyingAndNon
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
    ''' The period lookup and its label are always initialized. Each asset item lookup is bound only
    ''' when it is passed, so a caller may pass Nothing for either one.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef lblPeriod As Label, ByRef cboPeriod As FMerge_LookUp, _
                           ByRef cboFromAssetItem As FMerge_LookUp, ByRef cboToAssetType As FMerge_LookUp) As Boolean
        Try
            'initialize the period 
            clsARExtended.gs_ARRptInitializePeriod(cboPeriod, lblPeriod)



            'asset item 
            If cboFromAssetItem IsNot Nothing Then
                gf_IntializeAssetItem(cboFromAssetItem)

            End If


            If cboToAssetType IsNot Nothing Then
                gf_IntializeAssetItem(cboToAssetType)

            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Both asset item lookups share this binding, so they list the same items for the current
    ''' company, ordered by Code.
    ''' </summary>
    Private Function gf_IntializeAssetItem(ByRef cboAssetItem As FMerge_LookUp) As Boolean
        With cboAssetItem
            .ConnectionString = clsConnection.strConnection
            .SetQuerry = "SELECT Fin_AR_Item_Code, Code, Description FROM M_AR_AssetItem WITH (NOLOCK) "
            ' Single quotes in the company ID are doubled so the value stays one SQL string
            ' literal. For example, AB'C becomes 'AB''C'.
            .WhereClause = "WHERE CompanyID = '" & Replace(gCompanyID, "'", "''") & "'"
            .OrderBy = "ORDER BY Code"
            .ReturnValue = "Description"

        End With


    End Function

    Public Overloads Function gf_IntializeForm(ByRef cboDetails As DrateTix.FMerge_LookUp) As Boolean
        Try
            With cboDetails
                .ConnectionString = clsConnection.strConnection
                .SetQuerry = "SELECT ParameterID, Description FROM M_SystemParameter WITH (NOLOCK)"
                .WhereClause = "WHERE ParameterType = 'QualyNonQualyRptType'"
                .OrderBy = "ORDER BY ParameterID"
                .ReturnValue = "Description"
                .ReturnID("1", "ParameterID")
            End With
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Clears old markers first and stops at the first failure, so at most one control carries an
    ''' error after a call. Returns False on a failed check or an exception.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef ErrorProvider As ErrorProvider, ByRef cboPeriod As FMerge_LookUp, _
                                ByRef rdnrange As RadioButton, ByRef rdnspecific As RadioButton, _
                                ByRef cboFromAssetItem As FMerge_LookUp, ByRef cboToAssetItem As FMerge_LookUp) As Boolean
        Try
            ErrorProvider.Clear()

            gf_Validate = True
            ' The period is required only when gTransactionYearType is not "YEAR". With "YEAR", a
            ' blank period passes.
            If gTransactionYearType <> "YEAR" Then
                If cboPeriod.Text.Trim() = "" Then
                    ErrorProvider.SetError(cboPeriod, clsError.resourcesError.GetString("InvARPeriod"))
                    gf_Validate = False
                    Exit Function
                End If

            End If
            'if range is checked on
            If rdnrange.Checked Then
                ' In range mode both the from and to asset items must be filled. In specific mode
                ' only the from item is checked. If neither button is checked, no asset item check
                ' runs.
                If cboFromAssetItem.Text.Trim() = "" Then
                    ErrorProvider.SetError(cboFromAssetItem, clsError.resourcesError.GetString("InvalidAssetItemDesc"))
                    gf_Validate = False
                    Exit Function
                End If

                If cboToAssetItem.Text.Trim() = "" Then
                    ErrorProvider.SetError(cboToAssetItem, clsError.resourcesError.GetString("InvalidAssetItemDesc"))
                    gf_Validate = False
                    Exit Function
                End If

            End If

            'if specific is checked on
            If rdnspecific.Checked Then
                If cboFromAssetItem.Text.Trim() = "" Then
                    ErrorProvider.SetError(cboFromAssetItem, clsError.resourcesError.GetString("InvalidAssetItemDesc"))
                    gf_Validate = False
                    Exit Function
                End If
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
            gf_Validate = False
        End Try
    End Function
    ''' <summary>
    ''' Used for the detail-level selection alone. A blank lookup is marked with the InvDetails
    ''' message and returns False.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef ErrorProvider As ErrorProvider, ByRef cboDetails As FMerge_LookUp) As Boolean
        Try
            'Validate the fields on this page
            ErrorProvider.Clear()

            gf_Validate = True
            If cboDetails.Text.Trim() = "" Then
                ErrorProvider.SetError(cboDetails, clsError.resourcesError.GetString("InvDetails"))
                gf_Validate = False
                Exit Function
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
            gf_Validate = False
        End Try

    End Function
    ''' <summary>
    ''' No empty-result check is made here. Whatever dataset the procedure returns is passed
    ''' straight to the report viewer.
    ''' </summary>
    Public Sub gf_ProcessReport(ByRef inForm As Rpt_AR_QualifyingAndNon)
    Dim dsReportData As DataSet

		Dim paramYear As SqlClient.SqlParameter
        Dim paramPeriod As SqlClient.SqlParameter
        Dim paramCompany As SqlClient.SqlParameter
        Dim paramDetaisLevel As SqlClient.SqlParameter
        Dim paramShowNetCarryGroup As SqlClient.SqlParameter
        Dim paramBizSource As SqlClient.SqlParameter
        Dim paramAssetType As SqlClient.SqlParameter
        Dim paramMainCategory As SqlClient.SqlParameter
        Dim paramSubCategory As SqlClient.SqlParameter
        
        Dim stReportTitle As String
        Dim stReportLayoutName As String
        Dim stTableName As String
    Try
        paramYear = New SqlClient.SqlParameter("@sYear", SqlDbType.NVarChar, 20)
        paramPeriod = New SqlClient.SqlParameter("@sPeriod", SqlDbType.NVarChar, 20)
        paramCompany = New SqlClient.SqlParameter("@sCompanyID", SqlDbType.NVarChar, 20)
        paramDetaisLevel = New SqlClient.SqlParameter("@RptDetailsLevel", SqlDbType.NVarChar, 20)
        ' @ShowNetCarryGroup is a Bit and this screen always sends 1.
        paramShowNetCarryGroup = New SqlClient.SqlParameter("@ShowNetCarryGroup", SqlDbType.Bit)
        paramBizSource = New SqlClient.SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.NVarChar, 20)
        paramAssetType = New SqlClient.SqlParameter("@Fin_AR_AssetType_Code", SqlDbType.NVarChar, 20)
        paramMainCategory = New SqlClient.SqlParameter("@Fin_AR_MainCategory_Code", SqlDbType.NVarChar, 20)
        paramSubCategory = New SqlClient.SqlParameter("@Fin_AR_SubCategory_Code", SqlDbType.NVarChar, 20)

        stReportTitle = "AR Qualifying and Non-Qualifying Expenditures Summary"
        stReportLayoutName = "Rpt_AR_QualifyingSummary.rdlc"
        stTableName = "DS_Temp_Rpt_QuanliyingSummary"
        paramYear.Value = gCurrentYear
        ' Each lookup supplies one named column of its selection: FiscalMonth, ParameterID, and
        ' the business source, asset type, main category and subcategory codes.
        paramPeriod.Value = inForm.cboPeriod.Text("FiscalMonth")
        paramCompany.Value = gCompanyID
        paramDetaisLevel.Value = inForm.cboDetails.Text("ParameterID")
        paramShowNetCarryGroup.Value = 1
        paramBizSource.Value = inForm.cboBizSource.Text("Fin_AR_BizSource_Code")
        paramAssetType.Value = inForm.cboAssetType.Text("Fin_AR_AssetType_Code")
        paramMainCategory.Value = inForm.cboMainCategory.Text("Fin_AR_MainCategory_Code")
        paramSubCategory.Value = inForm.cboSubCategory.Text("Fin_AR_SubCategory_Code")


        ' The nine parameters are passed in declaration order to the V2 summary procedure.
        dsReportData = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.StoredProcedure, "Finproc_Rpt_AR_QualifyingSummary_V2", _
                        paramYear, paramPeriod, paramCompany, paramDetaisLevel, paramShowNetCarryGroup, paramBizSource, paramAssetType, paramMainCategory, _
                        paramSubCategory)

        clsData.ShowForm(gclsReport.gf_ExecuteReport(dsReportData, stReportTitle, stTableName, stReportLayoutName, gCompanyName), My.Forms.mdiMain)
           
	Catch ex As Exception
		gclsError.gf_ErrorHandler(ex)

	End Try


    End Sub
End Class
