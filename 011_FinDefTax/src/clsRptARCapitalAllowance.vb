''' <summary>
''' Drives the AR capital allowance schedule report. One gf_IntializeForm overload sets up the
''' period lookup. Another fills the business source, asset type, main category and sub category
''' lookups with SQL that adds an 'All' row keyed 9999999999. The category queries narrow themselves
''' by the asset type and main category currently chosen, so they are rebuilt through
''' gf_IntializeMainCategory and gf_IntializeSubCategory after a parent changes. The gf_Validate
''' overloads check period and lookup selections through an ErrorProvider, and gf_ProcessReport
''' passes each lookup's key column to the schedule procedure and shows the report under the form's
''' own caption.
''' </summary>
Public Class clsRptARCapitalAllowance
    Inherits clsData

    Public Overrides Function gf_IntializeForm() As Boolean

    End Function

    ''' <summary>
    ''' Period setup is delegated entirely to gs_ARRptInitializePeriod; exceptions go to the error
    ''' handler, and the function's Boolean result is never set, so it returns False.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef lblPeriod As System.Windows.Forms.Label, ByRef cboPeriod As DrateTix.FMerge_LookUp) As Boolean
        Try

            gs_ARRptInitializePeriod(cboPeriod, lblPeriod)

        Catch ex As System.Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Function

    ''' <summary>
    ''' Each lookup's query is a CTE whose first SELECT reads the company's rows and whose UNION ALL
    ''' adds one synthetic row with key 9999999999 and Code and Description both 'All'. Each lookup
    ''' then gets that same key through ReturnID together with its key column name.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef cboBizSource As DrateTix.FMerge_LookUp,
                                     ByRef cboAssetType As DrateTix.FMerge_LookUp,
                                     ByRef cboMainCategory As DrateTix.FMerge_LookUp,
                                     ByRef cboSubCategory As DrateTix.FMerge_LookUp) As Boolean

        Try

            With cboBizSource
                .ConnectionString = strConnection
                .SetQuerry = "" & _
                            ";WITH tblTemp(Fin_AR_BizSource_Code, Code, Description) AS " & _
                            "  ( " & _
                            "      SELECT Fin_AR_BizSource_Code, Code, Description FROM M_AR_BizSource WITH (NOLOCK) " & _
                            "      WHERE CompanyID = '" & Replace(gCompanyID, "'", "''") & "' AND IsSystem = 0 " & _
                            "      UNION ALL " & _
                            "      SELECT 9999999999, 'All', 'All' " & _
                            "  ) SELECT * FROM tblTemp	"
                .WhereClause = ""
                .OrderBy = "ORDER BY Code"
                .ReturnValue = "Description"
            End With
            cboBizSource.ReturnID("9999999999", "Fin_AR_BizSource_Code")

            'AssetType
            With cboAssetType
                .ConnectionString = strConnection
                .SetQuerry = "" & _
                            ";WITH tblTemp(Fin_AR_AssetType_Code, Code, Description) AS " & _
                            "  ( " & _
                            "      SELECT Fin_AR_AssetType_Code, Code, Description FROM M_AR_AssetsType WITH (NOLOCK) " & _
                            "      WHERE CompanyID = '" & Replace(gCompanyID, "'", "''") & "'" & _
                            "      UNION ALL " & _
                            "      SELECT 9999999999, 'All', 'All' " & _
                            "  ) SELECT * FROM tblTemp	"
                .WhereClause = ""
                .OrderBy = "ORDER BY Code"
                .ReturnValue = "Description"
            End With
            cboAssetType.ReturnID("9999999999", "Fin_AR_AssetType_Code")

            ' The category lookups are built after the asset type lookup because both read its
            ' current text for their filters; the sub category also reads the main category, so
            ' the main category must be built first.
            gf_IntializeMainCategory(cboAssetType, cboMainCategory)
            gf_IntializeSubCategory(cboAssetType, cboMainCategory, cboSubCategory)

        Catch ex As System.Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Function

    ''' <summary>
    ''' Builds the main category lookup from the asset type currently shown. The asset-type filter
    ''' is added only when the asset type text is non-empty and its key is not the 'All' key
    ''' 9999999999.
    ''' </summary>
    Public Function gf_IntializeMainCategory(ByRef cboAssetType As DrateTix.FMerge_LookUp, ByRef cboMainCategory As DrateTix.FMerge_LookUp) As Boolean
        Try
            Dim strAssetType As String = ""
            If cboAssetType.Text.Trim <> "" Then strAssetType = cboAssetType.Text("Fin_AR_AssetType_Code")

            With cboMainCategory
                .ConnectionString = strConnection
                .SetQuerry = "" & _
                            ";WITH tblTemp(Fin_AR_MainCategory_Code, Code, Description) AS " & _
                            "  ( " & _
                            "      SELECT Fin_AR_MainCategory_Code, Code, Description FROM M_AR_MainCategory WITH (NOLOCK) " & _
                            "      WHERE CompanyID = '" & Replace(gCompanyID, "'", "''") & "' "
                ' The filter is appended inside the first SELECT, before UNION ALL. Asset type key
                ' 3 gives "AND Fin_AR_AssetType_Code = '3'", and the 'All' row is still added
                ' after it.
                If cboAssetType.Text.Trim <> "" Then If strAssetType <> "9999999999" Then .SetQuerry &= " AND Fin_AR_AssetType_Code = '" & Replace(strAssetType, "'", "''") & "' "
                .SetQuerry &= "" & _
                            "      UNION ALL " & _
                            "      SELECT 9999999999, 'All', 'All' " & _
                            "  ) SELECT * FROM tblTemp	"
                .WhereClause = ""
                .OrderBy = "ORDER BY Code"
                .ReturnValue = "Description"
            End With
            cboMainCategory.ReturnID("9999999999", "Fin_AR_MainCategory_Code")

        Catch ex As System.Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Function

    ''' <summary>
    ''' Builds the sub category lookup, filtered by the chosen main category and asset type, each
    ''' filter skipped when its lookup is empty or set to 'All'. The join to M_AR_MainCategory
    ''' brings in the main category row, the table the main category query above filters by asset
    ''' type.
    ''' </summary>
    Public Function gf_IntializeSubCategory(ByRef cboAssetType As DrateTix.FMerge_LookUp, ByRef cboMainCategory As DrateTix.FMerge_LookUp, ByRef cboSubCategory As DrateTix.FMerge_LookUp) As Boolean

        Try
            Dim strAssetType As String = ""
            Dim strMainCategory As String = ""
            If cboAssetType.Text.Trim <> "" Then strAssetType = cboAssetType.Text("Fin_AR_AssetType_Code")
            If cboMainCategory.Text.Trim <> "" Then strMainCategory = cboMainCategory.Text("Fin_AR_MainCategory_Code")

            With cboSubCategory
                .ConnectionString = strConnection
                .SetQuerry = "" & _
                            ";WITH tblTemp(Fin_AR_SubCategory_Code, Code, Description) AS " & _
                            "  ( " & _
                            "      SELECT Fin_AR_SubCategory_Code, A.Code, A.Description " & _
                            "      FROM M_AR_SubCategory A WITH (NOLOCK) INNER JOIN M_AR_MainCategory B WITH (NOLOCK) ON " & _
                            "           A.Fin_AR_MainCategory_Code = B.Fin_AR_MainCategory_Code " & _
                            "      WHERE A.CompanyID = '" & Replace(gCompanyID, "'", "''") & "' "
                ' With main category key 12 and asset type 'All', only "AND
                ' A.Fin_AR_MainCategory_Code = '12'" is added, so sub categories of every asset
                ' type under that main category are listed.
                If cboMainCategory.Text.Trim <> "" Then If strMainCategory <> "9999999999" Then .SetQuerry &= " AND A.Fin_AR_MainCategory_Code = '" & Replace(strMainCategory, "'", "''") & "' "
                If cboAssetType.Text.Trim <> "" Then If strAssetType <> "9999999999" Then .SetQuerry &= " AND Fin_AR_AssetType_Code = '" & Replace(strAssetType, "'", "''") & "' "
                .SetQuerry &= "" & _
                            "      UNION ALL " & _
                            "      SELECT 9999999999, 'All', 'All' " & _
                            "  ) SELECT * FROM tblTemp	"
                .WhereClause = ""
                .OrderBy = "ORDER BY Code"
                .ReturnValue = "Description"
            End With
            cboSubCategory.ReturnID("9999999999", "Fin_AR_SubCategory_Code")

        Catch ex As System.Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Function

    Public Overrides Function gf_Validate() As Boolean

    End Function

    ''' <summary>
    ''' Checks the period only when gTransactionYearType is not "YEAR". The ErrorProvider is cleared
    ''' first so an error from an earlier attempt does not stay on the control.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef ErrorProvider As System.Windows.Forms.ErrorProvider, _
                                ByRef cboPeriod As DrateTix.FMerge_LookUp) As Boolean

        Try
            ErrorProvider.Clear()
            gf_Validate = True
            If gTransactionYearType <> "YEAR" Then
                If cboPeriod.Text.Trim = "" Then
                    ErrorProvider.SetError(cboPeriod, resourcesError.GetString("InvARPeriod"))
                    gf_Validate = False
                    Exit Function
                End If
            End If
        Catch ex As System.Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_Validate = False
        End Try
    End Function

    ''' <summary>
    ''' Checks stop at the first failure, in the order business source, asset type, main category,
    ''' sub category, so at most one of these four gets an error mark per call. A lookup set to
    ''' 'All' has non-empty text and passes.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef ErrorProvider As System.Windows.Forms.ErrorProvider, _
                                ByRef cboBizSource As DrateTix.FMerge_LookUp, _
                                ByRef cboAssetType As DrateTix.FMerge_LookUp, _
                                ByRef cboMainCategory As DrateTix.FMerge_LookUp, _
                                ByRef cboSubCategory As DrateTix.FMerge_LookUp) As Boolean

        Try
            ErrorProvider.Clear()

            gf_Validate = True
            ' gf_ARTranxValidatedBiz receives the ErrorProvider itself; when it returns False,
            ' this method sets no error of its own.
            If Not gf_ARTranxValidatedBiz(ErrorProvider, cboBizSource) Then
                gf_Validate = False
                Exit Function
            End If

            If cboAssetType.Text.Trim = "" Then
                ErrorProvider.SetError(cboAssetType, resourcesError.GetString("InvARAssetType"))
                gf_Validate = False
                Exit Function
            End If
            If cboMainCategory.Text.Trim = "" Then
                ErrorProvider.SetError(cboMainCategory, resourcesError.GetString("InvalidMainCatDesc"))
                gf_Validate = False
                Exit Function
            End If
            If cboSubCategory.Text.Trim = "" Then
                ErrorProvider.SetError(cboSubCategory, resourcesError.GetString("InvalidSubCatDesc"))
                gf_Validate = False
                Exit Function
            End If

        Catch ex As System.Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_Validate = False
        End Try
    End Function

    Public Overrides Function gf_DeleteRecord() As Boolean

    End Function

    Public Overrides Function gf_RetrieveRecord() As System.Data.DataSet

        Return Nothing

    End Function

    Public Overrides Function gf_SaveRecord() As Boolean

    End Function

    ''' <summary>
    ''' Reads the lookups but does not check them; gf_Validate is where empty selections are caught.
    ''' The title is the form's caption, so renaming the form window changes the report heading.
    ''' </summary>
    Public Sub gf_ProcessReport(ByRef inForm As Rpt_AR_CapitalAllowance)

        Try

            Dim paramFiscalYear As New SqlClient.SqlParameter("@sYear", SqlDbType.NVarChar, 20)
            Dim paramFiscalPeriod As New SqlClient.SqlParameter("@sPeriod", SqlDbType.NVarChar, 20)
            Dim paramCompanyID As New SqlClient.SqlParameter("@sCompanyID", SqlDbType.NVarChar, 20)
            ' @Fin_AR_CAItem_Code is the only Int parameter and is passed without a value being
            ' set.
            Dim paramCAItemCode As New SqlClient.SqlParameter("@Fin_AR_CAItem_Code", SqlDbType.Int)
            Dim paramBizSourceCode As New SqlClient.SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.NVarChar, 20)
            Dim paramAssetType As New SqlClient.SqlParameter("@Fin_AR_AssetType_Code", SqlDbType.NVarChar, 20)
            Dim paramMainCategory As New SqlClient.SqlParameter("@Fin_AR_MainCategory_Code", SqlDbType.NVarChar, 20)
            Dim paramSubCategory As New SqlClient.SqlParameter("@Fin_AR_SubCategory_Code", SqlDbType.NVarChar, 20)

            Dim sReportTitle As String = CType(inForm, System.Windows.Forms.Form).Text
            Dim sReportFile As String = "Rpt_AR_ScheduleCapitalAllowance.rdlc"
            Dim sReportDataSet As String = "DS_Temp_Rpt_QuanliyingSummary"

            paramFiscalYear.Value = gCurrentYear
            paramFiscalPeriod.Value = inForm.cboPeriod.Text("FiscalMonth")
            paramCompanyID.Value = gCompanyID
            ' Each value is read from the same key column the lookup's query selects. The 'All'
            ' rows carry 9999999999 in those columns, so choosing 'All' sends that key to the
            ' procedure.
            paramBizSourceCode.Value = inForm.cboBizSource.Text("Fin_AR_BizSource_Code")
            paramAssetType.Value = inForm.cboAssetType.Text("Fin_AR_AssetType_Code")
            paramMainCategory.Value = inForm.cboMainCategory.Text("Fin_AR_MainCategory_Code")
            paramSubCategory.Value = inForm.cboSubCategory.Text("Fin_AR_SubCategory_Code")

            Dim dsReportData As DataSet

            ' The procedure receives the parameters in this order; its result is bound to the
            ' schedule report file under the data set name above.
            dsReportData = gf_ExecuteStoredProcedureDataSet(CommandType.StoredProcedure,
                                                      "Finproc_Rpt_AR_ScheduleCapitalAllowances_V2",
                                                      paramFiscalYear,
                                                      paramFiscalPeriod,
                                                      paramCompanyID,
                                                      paramCAItemCode,
                                                      paramBizSourceCode,
                                                      paramAssetType,
                                                      paramMainCategory,
                                                      paramSubCategory)
            clsData.ShowForm(gclsReport.gf_ExecuteReport(dsReportData, sReportTitle, sReportDataSet, sReportFile, gCompanyName), mdiMain)
        Catch ex As System.Exception
            gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Sub
End Class
