Imports System.Data.SqlClient

''' <summary>
''' Loads, checks and saves the current company's profile (gCompanyID). The settings the screen does
''' not show (data locks, CA and depreciation values) are saved back as they were loaded.
''' </summary>
Public Class clsCompanyProfile
    Inherits clsData

    ''' <summary>
    ''' The profile row loaded by gf_IntializeForm. gf_SaveRecord takes every column that has no
    ''' text box from it, so a save needs a successful load first; while it is Nothing, the first
    ''' such lookup throws and the save ends in the Catch with False.
    ''' </summary>
    Private drProfile As DataRow

#Region "Overridable branch.. for end user purpose"
    ''' <summary>
    ''' The parameterless overrides only meet the members of clsData; the Boolean ones end without a
    ''' Return and so give False.
    ''' </summary>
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

    Overloads Function gf_IntializeForm(ByRef inForm As M_CompanyProfile) As Boolean
        Dim prmCompanyID As SqlParameter
        Dim dsProfile As DataSet
        Try
            prmCompanyID = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 100)
            prmCompanyID.Value = gCompanyID
            dsProfile = clsConnection.gf_ExecuteStoredProcedureDataSet(CommandType.Text, _
                "SELECT * FROM M_CompanyProfile WITH (NOLOCK) WHERE CompanyID = @CompanyID", prmCompanyID)
            ' With no row for gCompanyID, the text boxes and drProfile are left as they were and
            ' the load reports False.
            If dsProfile.Tables(0).Rows.Count = 0 Then Return False

            drProfile = dsProfile.Tables(0).Rows(0)
            ' Only the panel's direct children are read. Each text box name drops its first three
            ' characters to give the column, so txtCompanyName shows CompanyName; a name that
            ' leaves no such column throws, and the load returns False.
            For Each ctl As Control In inForm.bpnlBsForm.Controls
                If TypeOf ctl Is TextBox Then
                    ctl.Text = clsExtended.IsDBStrNull(drProfile(ctl.Name.Substring(3)))
                End If
            Next
            Return True
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            Return False
        End Try
    End Function

    Overloads Function gf_Validate(ByRef ErrorProvider As ErrorProvider, ByRef inForm As M_CompanyProfile) As Boolean
        ' Clearing first removes the mark of an earlier failed check, so a corrected name saves
        ' without a stale error; the company name is the only field required.
        ErrorProvider.Clear()
        If inForm.txtCompanyName.Text.Trim = "" Then
            ErrorProvider.SetError(inForm.txtCompanyName, clsError.resourcesError.GetString("CompanyName"))
            Return False
        End If
        Return True
    End Function

    Overloads Function gf_SaveRecord(ByRef inForm As M_CompanyProfile) As Boolean
        Dim lstParameters As New List(Of SqlParameter)
        Dim prmValue As SqlParameter
        Try
            ' Finproc_M_CompanyProfileUpdate takes the parameters of Finproc_M_CompanyProfileInsert,
            ' @CompanyID naming the row to change.
            For Each sColumn As String In New String() {"CompanyID", "CurrentYear", "ParameterID", "CompanyNo", "CompanyName", "FinancialController", _
                                                        "AccountantInCharge", "AccountsExecutive", "Address1", "Address2", "Address3", "TelephoneNo", "FaxNo"}
                prmValue = New SqlParameter("@" & sColumn, SqlDbType.NVarChar, 100)
                ' A column with a txt-named box on the panel sends its trimmed text; any other,
                ' such as CompanyID when there is no txtCompanyID, sends the value loaded into
                ' drProfile.
                If inForm.bpnlBsForm.Controls.ContainsKey("txt" & sColumn) Then
                    prmValue.Value = inForm.bpnlBsForm.Controls("txt" & sColumn).Text.Trim
                Else
                    prmValue.Value = drProfile(sColumn)
                End If
                lstParameters.Add(prmValue)
            Next
            ' The eighteen data locks are not on the screen and go back as the bits that were
            ' loaded.
            For Each sColumn As String In New String() {"QANDNONQDataLock", "NDETDDataLock", "DITDDataLock", "DEUGDataLock", "NBIDataLock", "IAADataLock", "RADataLock", _
                                                        "ITADataLock", "CADDataLock", "CASDataLock", "UOCADataLock", "FLCDataLock", "BLDataLock", "CTLADataLock", _
                                                        "Sec108DataLock", "IEQDataLock", "DTANRDataLock", "YearDataLock"}
                prmValue = New SqlParameter("@" & sColumn, SqlDbType.Bit)
                prmValue.Value = drProfile(sColumn)
                lstParameters.Add(prmValue)
            Next
            prmValue = New SqlParameter("@AuditFile", SqlDbType.NVarChar, 50)
            ' The audit file is read from txtAuditFile as a member of the form, not through the
            ' panel lookup used above.
            prmValue.Value = inForm.txtAuditFile.Text.Trim
            lstParameters.Add(prmValue)
            For Each sColumn As String In New String() {"CAValue1", "CAValue2", "DepValue1", "DepValue2"}
                prmValue = New SqlParameter("@" & sColumn, SqlDbType.Int)
                prmValue.Value = drProfile(sColumn)
                lstParameters.Add(prmValue)
            Next
            For Each sColumn As String In New String() {"DepAsset", "DepDisposal", "ShowQly", "ShowCADetails"}
                prmValue = New SqlParameter("@" & sColumn, SqlDbType.Bit)
                prmValue.Value = drProfile(sColumn)
                lstParameters.Add(prmValue)
            Next

            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, "Finproc_M_CompanyProfileUpdate", lstParameters.ToArray)
            ' The global name changes only after the update returns without an exception, so a
            ' failed save leaves the name the program shows unchanged.
            gCompanyName = inForm.txtCompanyName.Text.Trim
            Return True
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            Return False
        End Try
    End Function

    Function gf_ValidateUserSecurities() As Boolean
        Try
            ' Save rights come from the MultiProfile entry for the user's group; an exception
            ' counts as no right.
            gf_ValidateUserSecurities = clsData.gf_ValidateAllowSaveForm("MultiProfile", UserGroupId)
        Catch ex As Exception
            Call gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False
        End Try
    End Function

End Class
