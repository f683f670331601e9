' Moves a company's AR profile defaults (three segment lookups, a claim flag and two percentages)
' between form controls and the database, keyed by the global gCompanyID. The form-facing
' overloads take the controls ByRef and work on them directly. Initialization fills the lookups,
' shows the company name, then loads the saved profile or falls back to default percentages.
' Validation checks the fields in a fixed order and stops at the first failure. Saving then writes
' an audit entry before calling the insert/update procedure, and gf_ValidateUserSecurities decides
' whether the user's group may save at all.
Imports System.Data.SqlClient

Public Class clsMARProfile

    Inherits clsData

#Region "Overridable branch.. for end user purpose"
    Overrides Function gf_DeleteRecord() As Boolean
    End Function

    Overrides Function gf_IntializeForm() As Boolean
    End Function

    Overrides Function gf_RetrieveRecord() As DataSet
        Return Nothing
    End Function

    Overrides Function gf_SaveRecord() As Boolean
    End Function

    Overrides Function gf_Validate() As Boolean
    End Function

#End Region

    Overloads Function gf_IntializeForm(ByRef txtGroupName As DrateTix.FMerge_TextBox _
                               , ByRef cboBizSource As DrateTix.FMerge_LookUp _
                               , ByRef cboLocation As DrateTix.FMerge_LookUp _
                               , ByRef cboDepartment As DrateTix.FMerge_LookUp _
                               , ByRef chkClaimIADispose As System.Windows.Forms.CheckBox _
                               , ByRef txtNonDeductExpPercentageOffset As DrateTix.FMerge_NumberBox _
                               , ByRef txtPioneerStatusPercentage As DrateTix.FMerge_NumberBox) As Boolean

        Dim dsTemp As DataSet
        Dim objSqlprmCompanyID As SqlParameter
        Dim sSearch As String
        Dim sSql As String
        Try

            ' Select all Fin_AR_BizSource from M_BizSource by CompanyID
            Call clsARExtended.gs_ARTranxInitializeBizLocDepart(cboBizSource, cboLocation, cboDepartment, False, True)

            ' Parameterised text query. The NOLOCK hint lets the read skip waiting on locks held
            ' by other sessions.
            sSql = "SELECT CompanyName FROM M_CompanyProfile WITH (NOLOCK) WHERE CompanyID = @CompanyID"

            objSqlprmCompanyID = New SqlParameter("@CompanyID", SqlDbType.Int)
            objSqlprmCompanyID.Value = gCompanyID

            dsTemp = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, sSql, objSqlprmCompanyID)

            ' With no table or no row, txtGroupName keeps whatever text it already had and no
            ' error is raised.
            With dsTemp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            With .Rows(0)
                                txtGroupName.Text = .Item("CompanyName")
                            End With
                        End If
                    End With
                End If
            End With

            objSqlprmCompanyID = New SqlParameter("@CompanyID", SqlDbType.Int)
            sSearch = "Finproc_M_AR_ProfileSelect"

            objSqlprmCompanyID.Value = gCompanyID

            dsTemp = clsConnection.gf_ExecuteStoredProcedureDataSet _
                              (CommandType.StoredProcedure, _
                               sSearch, _
                               objSqlprmCompanyID)


            ' Only the first row of the procedure's first table is used. If the procedure returns
            ' no table at all, neither the saved values nor the defaults are applied.
            With dsTemp
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            With .Rows(0)
                                ' Each code is looked up by its column name, the same names
                                ' gf_SaveRecord uses when reading the codes back out of the
                                ' lookups.
                                cboBizSource.ReturnID(clsExtended.IsDBNumberNull(.Item("Fin_AR_BizSource_Code")), "Fin_AR_BizSource_Code")
                                cboLocation.ReturnID(clsExtended.IsDBNumberNull(.Item("Fin_AR_Location_Code")), "Fin_AR_Location_Code")
                                cboDepartment.ReturnID(clsExtended.IsDBNumberNull(.Item("Fin_AR_Department_Code")), "Fin_AR_Department_Code")
                                ' Assigned without any null conversion. A DBNull here fails the
                                ' Boolean conversion, lands in the Catch and makes the method
                                ' return False.
                                chkClaimIADispose.Checked = .Item("ClaimIADispose")
                                txtNonDeductExpPercentageOffset.Text = DrateTix.clsExtend.gf_NumBoxFormatNumber(clsExtended.IsDBNumberNull(.Item("NonDeductExpPercentageOffset")))
                                txtPioneerStatusPercentage.Text = DrateTix.clsExtend.gf_NumBoxFormatNumber(clsExtended.IsDBNumberNull(.Item("PioneerStatusPercentage")))
                            End With
                        Else
                            ' No profile saved yet for this company, so the percentage boxes show
                            ' 50 and 70. The lookups and checkbox keep whatever state
                            ' initialization left them in.
                            txtNonDeductExpPercentageOffset.Text = "50"
                            txtPioneerStatusPercentage.Text = "70"
                        End If
                    End With
                End If
            End With

            Return True
        Catch ex As Exception
            ' Errors go to the shared handler with the flag True, and the caller gets False.
            Call gclsError.gf_ErrorHandler(ex, True)
            Return False
        End Try
    End Function

    Overloads Function gf_Validate(ByRef ErrorProvider As System.Windows.Forms.ErrorProvider _
                                , ByRef TabDetails As System.Windows.Forms.TabControl _
                                , ByRef cboBizSource As DrateTix.FMerge_LookUp _
                                , ByRef cboLocation As DrateTix.FMerge_LookUp _
                                , ByRef cboDepartment As DrateTix.FMerge_LookUp _
                                , ByRef txtNonDeductExpPercentageOffset As DrateTix.FMerge_NumberBox _
                                , ByRef txtPioneerStatusPercentage As DrateTix.FMerge_NumberBox) As Boolean
        Try
            ' Clears marks from an earlier attempt so only the current failure is flagged.
            ErrorProvider.Clear()
            ' Stays True unless one of the checks below returns False first.
            gf_Validate = True

            ' The three segment lookups are checked first, each switching to tabpSegment so the
            ' flagged control is visible.
            If cboBizSource.Text.Trim = "" Then
                ErrorProvider.SetError(cboBizSource, clsError.resourcesError.GetString("InvARBizSource"))
                TabDetails.SelectTab("tabpSegment")
                Return False
            End If

            If cboLocation.Text.Trim = "" Then
                ErrorProvider.SetError(cboLocation, clsError.resourcesError.GetString("InvARLocation"))
                TabDetails.SelectTab("tabpSegment")
                Return False
            End If

            If cboDepartment.Text.Trim = "" Then
                ErrorProvider.SetError(cboDepartment, clsError.resourcesError.GetString("InvARDepartment"))
                TabDetails.SelectTab("tabpSegment")
                Return False
            End If

            ' Each percentage goes through three checks in turn: blank, then not above zero, then
            ' over 100. For example, "0" passes the blank check but fails the <= 0 check with its
            ' field-specific message. "150" fails only the > 100 check and gets the generic
            ' InvPercentage message. Accepted values are above 0 up to and including 100.
            If txtNonDeductExpPercentageOffset.Text.Trim = "" Then
                ErrorProvider.SetError(txtNonDeductExpPercentageOffset, clsError.resourcesError.GetString("InvARNonDeductExpPercentageOffSet"))
                TabDetails.SelectTab("tabpDefault")
                Return False
            End If

            If clsExtended.IsDBNumberNull(txtNonDeductExpPercentageOffset.Text) <= 0 Then
                ErrorProvider.SetError(txtNonDeductExpPercentageOffset, clsError.resourcesError.GetString("InvARNonDeductExpPercentageOffSet"))
                TabDetails.SelectTab("tabpDefault")
                Return False
            End If

            If clsExtended.IsDBNumberNull(txtNonDeductExpPercentageOffset.Text) > 100 Then
                ErrorProvider.SetError(txtNonDeductExpPercentageOffset, clsError.resourcesError.GetString("InvPercentage"))
                TabDetails.SelectTab("tabpDefault")
                Return False
            End If


            ' Same three checks as the offset, in the same order, for the pioneer status
            ' percentage.
            If txtPioneerStatusPercentage.Text.Trim = "" Then
                ErrorProvider.SetError(txtPioneerStatusPercentage, clsError.resourcesError.GetString("InvARPioneerStatusPercentage"))
                TabDetails.SelectTab("tabpDefault")
                Return False
            End If

            If clsExtended.IsDBNumberNull(txtPioneerStatusPercentage.Text) <= 0 Then
                ErrorProvider.SetError(txtPioneerStatusPercentage, clsError.resourcesError.GetString("InvARPioneerStatusPercentage"))
                TabDetails.SelectTab("tabpDefault")
                Return False
            End If

            If clsExtended.IsDBNumberNull(txtPioneerStatusPercentage.Text) > 100 Then
                ErrorProvider.SetError(txtPioneerStatusPercentage, clsError.resourcesError.GetString("InvPercentage"))
                TabDetails.SelectTab("tabpDefault")
                Return False
            End If


        Catch ex As Exception
            ' An exception counts as invalid. It is reported with the flag False, unlike the
            ' initialize and save handlers, which pass True.
            gf_Validate = False

            Call gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Function

    Overloads Function gf_SaveRecord(ByRef cboBizSource As DrateTix.FMerge_LookUp _
                      , ByRef cboLocation As DrateTix.FMerge_LookUp _
                      , ByRef cboDepartment As DrateTix.FMerge_LookUp _
                      , ByRef chkClaimIADispose As System.Windows.Forms.CheckBox _
                      , ByRef txtNonDeductExpPercentageOffset As DrateTix.FMerge_NumberBox _
                      , ByRef txtPioneerStatusPercentage As DrateTix.FMerge_NumberBox _
                      , ByRef sFormName As String) As Boolean

        Dim objSqlprmCompanyID As SqlParameter
        Dim objSqlprmBizSource As SqlParameter
        Dim objSqlprmLocation As SqlParameter
        Dim objSqlprmDepartment As SqlParameter
        Dim objSqlprmClaimIADispose As SqlParameter
        Dim objSqlprmNonDeductExpPercentageOffset As SqlParameter
        Dim objSqlprmPioneerStatusPercentage As SqlParameter


        Dim sSearch As String
        Try
            ' Stays True unless the audit insert reports failure or an exception is raised.
            gf_SaveRecord = True

            sSearch = "Finproc_M_AR_ProfileInsertUpdate"
            objSqlprmCompanyID = New SqlParameter("@CompanyID", SqlDbType.Int)
            objSqlprmBizSource = New SqlParameter("@Fin_AR_BizSource_Code", SqlDbType.Int)
            objSqlprmLocation = New SqlParameter("@Fin_AR_Location_Code", SqlDbType.Int)
            objSqlprmDepartment = New SqlParameter("@Fin_AR_Department_Code", SqlDbType.Int)
            objSqlprmClaimIADispose = New SqlParameter("@ClaimIADispose", SqlDbType.Int)
            objSqlprmNonDeductExpPercentageOffset = New SqlParameter("@NonDeductExpPercentageOffset", SqlDbType.Decimal)
            objSqlprmPioneerStatusPercentage = New SqlParameter("@PioneerStatusPercentage", SqlDbType.Decimal)

            objSqlprmCompanyID.Value = gCompanyID
            ' The selected code is read from each lookup by the same column name used when loading
            ' it.
            objSqlprmBizSource.Value = cboBizSource.Text("Fin_AR_BizSource_Code")
            objSqlprmLocation.Value = cboLocation.Text("Fin_AR_Location_Code")
            objSqlprmDepartment.Value = cboDepartment.Text("Fin_AR_Department_Code")
            objSqlprmClaimIADispose.Value = chkClaimIADispose.Checked
            ' Converted with the same clsExtended.IsDBNumberNull call gf_Validate uses. This
            ' method does not check the range itself, so callers run gf_Validate first to keep the
            ' 0–100 rule.
            objSqlprmNonDeductExpPercentageOffset.Value = clsExtended.IsDBNumberNull(txtNonDeductExpPercentageOffset.Text)
            objSqlprmPioneerStatusPercentage.Value = clsExtended.IsDBNumberNull(txtPioneerStatusPercentage.Text)

            ' The audit entry, with action "Update", is written before the procedure call. If the
            ' audit insert fails, the profile is left untouched and False is returned.
            If Not clsExtended.gf_AuditTrialInsert(sFormName, "", "", "", "", "", "", "", "", "", "", "", "", "Update", False) Then
                gf_SaveRecord = False
                Exit Function
            End If


            ' One call serves both a new and an existing profile. Its return value is not
            ' inspected, so only an exception turns the result False.
            clsConnection.gf_ExecuteStoredProcedure _
                                (CommandType.StoredProcedure, _
                                        sSearch, _
                                        objSqlprmCompanyID, _
                                        objSqlprmBizSource, _
                                        objSqlprmLocation, _
                                        objSqlprmDepartment, _
                                        objSqlprmClaimIADispose, _
                                        objSqlprmNonDeductExpPercentageOffset, objSqlprmPioneerStatusPercentage)
        Catch ex As Exception
            gf_SaveRecord = False
            Call gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Save permission is checked against the fixed form key "MultiProfile" and the current
    ''' UserGroupId, not against the sFormName passed to gf_SaveRecord.
    ''' </summary>
    Function gf_ValidateUserSecurities() As Boolean
        Try
            gf_ValidateUserSecurities = True
            ' Replaces the preset True with the permission result. An exception in the lookup
            ' yields False.
            gf_ValidateUserSecurities = clsData.gf_ValidateAllowSaveForm("MultiProfile", UserGroupId)
        Catch ex As Exception
            Call gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False
        End Try
    End Function
End Class
