''' <summary>
''' Shared setup and required-field checks for receivables lookups, all filtered to gCompanyID. Some
''' setup subs swallow exceptions without a message, so a failure can leave a lookup partly
''' configured.
''' </summary>
Public Class clsARExtended

#Region "Function / Sub AR Tranx Screen"
    ''---------------------------------------Begin AR Tranx Screen

    Public Shared Sub gs_ARTranxInitializePeriod(ByRef txtYear As DrateTix.FMerge_TextBox, ByRef cboPeriod As DrateTix.FMerge_LookUp, ByRef lblPeriod As System.Windows.Forms.Label)

        ' Shows gCurrentYear in the year box, then builds the period lookup from the same global
        ' so the listed months match the shown year; nothing here rebuilds the period query if the
        ' year text is edited later.
        Try
            txtYear.Text = gCurrentYear
            Call gs_ARRptInitializePeriod(cboPeriod, lblPeriod)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Points the lookup at M_Period for gCompanyID and gCurrentYear and returns FiscalMonth as the
    ''' lookup value. Rows are ordered by StartDate, so months come in the order they begin rather
    ''' than by their FiscalMonth text.
    ''' </summary>
    Public Shared Sub gs_ARRptInitializePeriod(ByRef cboPeriod As DrateTix.FMerge_LookUp, ByRef lblPeriod As System.Windows.Forms.Label)
        Try
            With cboPeriod
                .ConnectionString = clsConnection.strConnection
                .SetQuerry = "SELECT FiscalMonth FROM M_Period WITH (NOLOCK) "
                ' The global values are written into the clause between single quotes as they
                ' stand when this runs; with gCompanyID 5 the clause begins WHERE CompanyID = '5'.
                .WhereClause = "WHERE CompanyID = '" & gCompanyID & "' AND FiscalYear = '" & gCurrentYear & "' "
                .OrderBy = "ORDER BY StartDate"
                .ReturnValue = "FiscalMonth"
            End With

            ' Only the exact value YEAR hides the period picker and its label; any other value,
            ' empty included, shows both and leaves the choice to the user.
            If gTransactionYearType = "YEAR" Then
                cboPeriod.Visible = False
                lblPeriod.Visible = False
                ' While hidden, the lookup is still passed, through ReturnID, the value from
                ' clsExtended.retrieveMaxPeriod("") for the FiscalMonth column. The query
                ' properties above are set first, so the lookup already has its source.
                cboPeriod.ReturnID(clsExtended.retrieveMaxPeriod(""), "FiscalMonth")
            Else
                cboPeriod.Visible = True
                lblPeriod.Visible = True
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Sub


    ''' <summary>
    ''' Sets up the business source lookup for gCompanyID and, when blnRetrieveDefault is True,
    ''' passes the code stored in the company's AR profile to ReturnID. Neither ByRef flag is
    ''' assigned here.
    ''' </summary>
    Public Shared Sub gs_ARTranxInitializeBiz(ByRef cboBizSource As DrateTix.FMerge_LookUp, ByRef blnRetrieveDefault As Boolean, ByRef blnNoSelectSystemData As Boolean)
        Try
            With cboBizSource
                .ConnectionString = clsConnection.strConnection
                .SetQuerry = "SELECT Fin_AR_BizSource_Code, Code, Description FROM M_AR_BizSource WITH (NOLOCK)"
                .WhereClause = "WHERE CompanyID = '" & gCompanyID & "'"
                ' The extra condition is appended after the company filter, so with gCompanyID 5
                ' and the flag set, the clause reads WHERE CompanyID = '5' AND IsSystem = 0, which
                ' hides system rows.
                If blnNoSelectSystemData Then
                    .WhereClause = .WhereClause & " AND IsSystem = 0"
                End If
                .OrderBy = "ORDER BY Code"
                .ReturnValue = "Description"
            End With

            If blnRetrieveDefault Then
                ' Here the company goes to the stored procedure as an Int parameter, while the
                ' lookup filters embed it as quoted text.
                Dim parCom As New SqlClient.SqlParameter("@CompanyID", SqlDbType.Int)
                Dim strSPName As String
                Dim ds As DataSet
                Dim dtProfile As DataTable
                Dim drProfile As DataRow


                strSPName = "Finproc_M_AR_ProfileSelect"
                parCom.Value = gCompanyID

                ds = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.StoredProcedure, strSPName, parCom)
                With ds
                    ' Only the first row of the first result table is used; if the procedure
                    ' returns no table or no row, ReturnID is not called and no default is
                    ' applied.
                    If .Tables.Count > 0 Then
                        dtProfile = .Tables(0)
                        If dtProfile.Rows.Count > 0 Then
                            drProfile = dtProfile.Rows(0)

                            ' The profile's Fin_AR_BizSource_Code goes through
                            ' clsExtended.IsDBNumberNull before being handed to ReturnID with that
                            ' column name.
                            cboBizSource.ReturnID(clsExtended.IsDBNumberNull(drProfile("Fin_AR_BizSource_Code")), "Fin_AR_BizSource_Code")

                            drProfile = Nothing
                        End If
                        dtProfile = Nothing
                    End If
                End With
                ds = Nothing
            End If

        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Reuses gs_ARTranxInitializeBiz for the business source, including its own profile read, then
    ''' configures location and department the same way but without an IsSystem filter. Exceptions
    ''' inside that call are caught there without a message, so they never reach this method's
    ''' handler.
    ''' </summary>
    Public Shared Sub gs_ARTranxInitializeBizLocDepart(ByRef cboBizSource As DrateTix.FMerge_LookUp, ByRef cboLocation As DrateTix.FMerge_LookUp, ByRef cboDepartment As DrateTix.FMerge_LookUp, ByRef blnRetrieveDefault As Boolean, ByRef blnNoSelectSystemData As Boolean)
        Try
            gs_ARTranxInitializeBiz(cboBizSource, blnRetrieveDefault, blnNoSelectSystemData)

            With cboLocation
                .ConnectionString = clsConnection.strConnection
                .SetQuerry = "SELECT Fin_AR_Location_Code, Code, Description FROM M_AR_Location WITH (NOLOCK)"
                .WhereClause = "WHERE CompanyID = '" & gCompanyID & "'"
                .OrderBy = "ORDER BY Code"
                .ReturnValue = "Description"
            End With

            With cboDepartment
                .ConnectionString = clsConnection.strConnection
                .SetQuerry = "SELECT Fin_AR_Department_Code, Code, Description FROM M_AR_Department WITH (NOLOCK)"
                .WhereClause = "WHERE CompanyID = '" & gCompanyID & "'"
                .OrderBy = "ORDER BY Code"
                .ReturnValue = "Description"
            End With

            ' The AR profile is read a second time here. Location and department defaults both
            ' come from its first row, and neither is applied when it returns no row.
            If blnRetrieveDefault Then
                Dim parCom As New SqlClient.SqlParameter("@CompanyID", SqlDbType.Int)
                Dim strSPName As String
                Dim ds As DataSet
                Dim dtProfile As DataTable
                Dim drProfile As DataRow


                strSPName = "Finproc_M_AR_ProfileSelect"
                parCom.Value = gCompanyID

                ds = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.StoredProcedure, strSPName, parCom)
                With ds
                    If .Tables.Count > 0 Then
                        dtProfile = .Tables(0)
                        If dtProfile.Rows.Count > 0 Then
                            drProfile = dtProfile.Rows(0)

                            cboLocation.ReturnID(clsExtended.IsDBNumberNull(drProfile("Fin_AR_Location_Code")), "Fin_AR_Location_Code")
                            cboDepartment.ReturnID(clsExtended.IsDBNumberNull(drProfile("Fin_AR_Department_Code")), "Fin_AR_Department_Code")

                            drProfile = Nothing
                        End If
                        dtProfile = Nothing
                    End If
                End With
                ds = Nothing
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' Lists AR account codes for gCompanyID limited to the caller's sDataType, which is placed
    ''' between quotes unchanged; no default is applied.
    ''' </summary>
    Public Shared Sub gs_ARTranxInitializeARAcc(ByRef cboARAcc As DrateTix.FMerge_LookUp, ByRef sDataType As String)
        Try
            With cboARAcc
                .ConnectionString = clsConnection.strConnection
                .SetQuerry = "SELECT Fin_AR_AccCode, Code, Description FROM M_AR_AccCode WITH (NOLOCK)"
                .WhereClause = "WHERE CompanyID = '" & gCompanyID & "' AND DataType = '" & sDataType & "' "
                .OrderBy = "ORDER BY Code"
                .ReturnValue = "Description"
            End With
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns False and puts the InvARBizSource message on the lookup when its text is empty or
    ''' only spaces; otherwise returns True. It never clears an earlier error on the control, and
    ''' any exception is reported and yields False.
    ''' </summary>
    Public Shared Function gf_ARTranxValidatedBiz(ByRef ErrorProvider As ErrorProvider, ByRef cboBizSource As DrateTix.FMerge_LookUp) As Boolean
        Try
            gf_ARTranxValidatedBiz = True


            If cboBizSource.Text.Trim = "" Then
                ErrorProvider.SetError(cboBizSource, clsError.resourcesError.GetString("InvARBizSource"))
                gf_ARTranxValidatedBiz = False
                Exit Function
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_ARTranxValidatedBiz = False
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Checks business source, location and department in that order and stops at the first blank
    ''' one, so one call flags at most one control. With business source filled but location and
    ''' department both blank, only location gets an error and the result is False.
    ''' </summary>
    Public Shared Function gf_ARTranxValidatedBizLocDepart(ByRef ErrorProvider As ErrorProvider, ByRef cboBizSource As DrateTix.FMerge_LookUp, ByRef cboLocation As DrateTix.FMerge_LookUp, ByRef cboDepartment As DrateTix.FMerge_LookUp) As Boolean
        Try
            gf_ARTranxValidatedBizLocDepart = True

            If Not gf_ARTranxValidatedBiz(ErrorProvider, cboBizSource) Then
                gf_ARTranxValidatedBizLocDepart = False
                Exit Function
            End If

            If cboLocation.Text.Trim = "" Then
                ErrorProvider.SetError(cboLocation, clsError.resourcesError.GetString("InvARLocation"))
                gf_ARTranxValidatedBizLocDepart = False
                Exit Function
            End If

            If cboDepartment.Text.Trim = "" Then
                ErrorProvider.SetError(cboDepartment, clsError.resourcesError.GetString("InvARDepartment"))
                gf_ARTranxValidatedBizLocDepart = False
                Exit Function
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_ARTranxValidatedBizLocDepart = False
            Exit Function
        End Try
    End Function
#End Region

End Class
