' Maintains the audit team list for the current company: it fills the grid and position dropdown,
' loads one member into the edit fields, validates, and saves (insert or update) or deletes
' through stored procedures. The form arrives as Object and its controls are reached by name at
' run time, so it must expose dgAuditTeam, cmbPosition, txtName and txtInitial. Positions come
' from M_SystemParameter rows of type AUDITTEAM: the member stores the ParameterID and the screens
' show the Description. Save and delete first read the stored row through the private retrieval
' overload so an audit trail entry can describe the change. The stored procedure runs only after
' that entry succeeds. The parameterless clsData overrides do no work, so callers use the
' overloads.
Imports System.Data.SqlClient
Imports System.Windows


Public Class clsAuditTeam
    Inherits clsData

#Region "Implementations"

    ''' <summary>
    ''' Empty required override; the form uses the two-argument overload below.
    ''' </summary>
    Public Overrides Function gf_DeleteRecord() As Boolean

    End Function
    Public Overrides Function gf_IntializeForm() As Boolean

    End Function
    Public Overrides Function gf_RetrieveRecord() As System.Data.DataSet
        Return Nothing
    End Function
    Public Overrides Function gf_SaveRecord() As Boolean

    End Function
    Public Overrides Function gf_Validate() As Boolean

    End Function

#End Region

#Region "INITIAL FORM"
    ''' <summary>
    ''' Intialize form 
    ''' </summary>
    ''' <returns>Boolean value describle this function is succeed or not</returns>
    Overloads Function gf_IntializeForm(ByRef inForm As Object) As Boolean
        ' Any exception is passed to the shared error handler, and nothing is rethrown to the
        ' caller.
        Try
            ' The inner join on ParameterID drops any member whose AuditorPosition has no matching
            ' parameter row, so such members never appear in the grid; only the company filter
            ' value is quote-escaped.
            Dim ds As DataSet = clsConnection.gf_ExecuteDataset("Select M_AuditTeam.*,M_SystemParameter.Description " & _
                                                  " From M_AuditTeam INNER JOIN M_SystemParameter " & _
                                                  " ON M_AuditTeam.AuditorPosition = M_SystemParameter.ParameterID " & _
                                                  " Where M_AuditTeam.CompanyID = '" & Replace(gCompanyID, "'", "''") & "'")

            ' Headers are renamed after binding because the column names come straight from the
            ' query; Description is the joined position text.
            inForm.dgAuditTeam.DataSource = ds.Tables(0)
            inForm.dgAuditTeam.Refresh()
            inForm.dgAuditTeam.Columns("AuditorName").HeaderText = "Name"
            inForm.dgAuditTeam.Columns("AuditorInitial").HeaderText = "Initial"
            inForm.dgAuditTeam.Columns("Description").HeaderText = "Position"
            ' Key and ID columns stay in the bound table for lookups but are hidden from the user.
            inForm.dgAuditTeam.Columns("CompanyID").Visible = False
            inForm.dgAuditTeam.Columns("AuditTeamCode").Visible = False
            inForm.dgAuditTeam.Columns("AuditorPosition").Visible = False

            ds.Dispose()

            ' Position choices for the edit area are sorted by their display text.
            ds = clsConnection.gf_ExecuteDataset("Select ParameterID, Description From M_SystemParameter " & _
                                   "Where ParameterType='AUDITTEAM' " & _
                                   " ORDER BY Description ")

            ' DropDownList style limits the user to listed positions, so SelectedValue is always a
            ' real ParameterID.
            inForm.cmbPosition.DropDownStyle = FMergeControl.FMerge_ComboBoxThm.DropDwonStyle.DropDownList
            inForm.cmbPosition.DataSource = ds.Tables(0)
            ' Column 1 (Description) is what the user sees and column 0 (ParameterID) is the
            ' value; save writes that value and gf_RetrieveRecord selects by it.
            inForm.cmbPosition.DisplayMember = ds.Tables(0).Columns(1).ToString
            inForm.cmbPosition.ValueMember = ds.Tables(0).Columns(0).ToString

            ' Clears any validation icons left from an earlier edit.
            mdiMain.ErrorProvider.Clear()
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
        End Try
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Delete Record From Database
    ''' </summary>
    Overloads Function gf_DeleteRecord(ByRef sAuditTeamCode As String, ByRef sFormName As String) As Boolean
        Dim paramCompanyID As SqlParameter
        Dim paramAuditTeamCode As SqlParameter
        Dim sSql As String

        Dim sAuditorName As String = ""
        Dim sAuditorInitial As String = ""
        Dim sAuditorPosition As String = ""
        Dim sPosition As String = ""
        Try

            paramCompanyID = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 100)
            paramAuditTeamCode = New SqlParameter("@AuditTeamCode", SqlDbType.NVarChar, 20)

            ' Reads the row before it is deleted so the audit entry can record the name, initial
            ' and position description; the values stay empty if no row matches.
            Call gf_RetrieveRecord(sAuditTeamCode, sAuditorName, sAuditorInitial, sAuditorPosition, sPosition)

            sSql = "Finproc_M_AuditTeamDelete"

            paramCompanyID.Value = gCompanyID
            paramAuditTeamCode.Value = sAuditTeamCode

            Dim strSaveAction As String
            strSaveAction = "Delete"
            Dim rtn As Boolean
            ' The argument slots match the save call: initial, position text, auditor name and the
            ' action word "Delete". There is no change description.
            rtn = clsExtended.gf_AuditTrialInsert(sFormName, sAuditorInitial, sPosition, "", "", "", "", _
                                                  sAuditorName, "", "", "", "", "", strSaveAction, False)
            ' If the audit entry cannot be written, the record is left in place and the function
            ' exits before calling the procedure.
            If rtn = False Then
                Return False
            End If
            Call clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSql, paramCompanyID, paramAuditTeamCode)
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
        End Try
    End Function

    ''' <summary>
    ''' An empty sAuditTeamCode means a new member and a non-empty one means an update of that code;
    ''' the form's current field values are what gets written.
    ''' </summary>
    Overloads Function gf_SaveRecord(ByRef inForm As Object, ByRef sAuditTeamCode As String) As Boolean
        Dim paramCompanyID As SqlParameter
        Dim paramAuditorName As SqlParameter
        Dim paramAuditTeamInitial As SqlParameter
        Dim paramAuditTeamPosition As SqlParameter
        Dim sSql As String
        Dim paramAuditTeamCodeRet As SqlParameter
        Dim paramAuditTeamCode As SqlParameter
        Dim sStatus As String
        Dim strFCTDesc As String
        Dim strAuditNameOld As String
        Dim strAuditInitialOld As String
        Dim strPositionTypeOld As String
        Dim strPositionOld As String
        Dim strPositionType As String
        Dim sSqlss As String
        Dim DSx As DataSet
        Dim dtx As DataTable
        Try

            sStatus = ""
            strFCTDesc = ""
            strAuditNameOld = ""
            strAuditInitialOld = ""
            strPositionTypeOld = ""
            strPositionOld = ""
            ' DSx is created here but later replaced by the lookup result when the position
            ' changes.
            DSx = New DataSet
            paramCompanyID = New SqlParameter("@CompanyID", SqlDbType.NVarChar, 20)
            paramAuditTeamCode = New SqlParameter("@AuditTeamCode", SqlDbType.NVarChar, 20)
            paramAuditorName = New SqlParameter("@AuditorName", SqlDbType.NVarChar, 100)
            paramAuditTeamInitial = New SqlParameter("@AuditorInitial", SqlDbType.NVarChar, 20)
            paramAuditTeamPosition = New SqlParameter("@AuditorPosition", SqlDbType.NVarChar, 20)
            paramAuditTeamCodeRet = New SqlParameter("@AuditTeamCodeRet", SqlDbType.NVarChar, 20)
            ' Insert path: the code is blank, and the procedure reports the generated code through
            ' the output parameter that is passed only in this case.
            If sAuditTeamCode = "" Then
                sSql = "Finproc_M_AuditTeamInsert"
                paramAuditTeamCodeRet.Direction = ParameterDirection.Output
                paramAuditTeamCode.Value = ""
                sStatus = "Insert"
            Else
                ' Update path: the stored values are loaded first so each changed field can be
                ' described in the audit entry.
                Call gf_RetrieveRecord(sAuditTeamCode, strAuditNameOld, strAuditInitialOld, strPositionTypeOld, strPositionOld)

                ' Each changed field adds one quoted line; for example, a name changed from "A" to
                ' "B" plus an initial changed from "X" to "Y" gives two lines joined by CrLf.
                If strAuditNameOld <> inForm.txtName.Text Then
                    strFCTDesc = "Name has been change from """ & strAuditNameOld & """ to """ & inForm.txtName.Text & """"
                End If

                If strAuditInitialOld <> inForm.txtInitial.Text Then
                    If strFCTDesc <> "" Then
                        strFCTDesc = strFCTDesc & vbCrLf
                    End If
                    strFCTDesc = strFCTDesc & "Initial has been change from """ & strAuditInitialOld & """ to """ & inForm.txtInitial.Text & """"
                End If

                ' Compares position IDs rather than descriptions; the new description must be
                ' looked up because the old one came from the stored join.
                If strPositionTypeOld <> inForm.cmbPosition.SelectedValue Then
                    If strFCTDesc <> "" Then
                        strFCTDesc = strFCTDesc & vbCrLf
                    End If
                    strPositionType = ""
                    sSqlss = "SELECT Description FROM M_SystemParameter " & _
                                 "WITH (NOLOCK) WHERE ParameterType = 'AUDITTEAM' " & _
                                  "AND ParameterID = '" & Replace(inForm.cmbPosition.SelectedValue, "'", "''") & "'"
                    ' If no parameter row matches, strPositionType stays empty and the message
                    ' shows "" as the new position.
                    DSx = clsConnection.gf_ExecuteDataset(sSqlss)
                    With DSx
                        If .Tables.Count > 0 Then
                            dtx = .Tables(0)
                            If dtx.Rows.Count > 0 Then
                                strPositionType = dtx.Rows(0).Item("Description")
                            End If
                            dtx = Nothing
                        End If
                    End With
                    strFCTDesc = strFCTDesc & "Position has been change from """ & strPositionOld & """ to """ & strPositionType & """"
                End If

                sSql = "Finproc_M_AuditTeamUpdate"
                paramAuditTeamCode.Value = sAuditTeamCode
                sStatus = "Update"
            End If
            ' The same four values feed both procedures; only the name, the code value and the
            ' optional output parameter differ between paths.
            paramCompanyID.Value = gCompanyID
            paramAuditorName.Value = inForm.txtName.Text
            paramAuditTeamInitial.Value = inForm.txtInitial.Text
            paramAuditTeamPosition.Value = inForm.cmbPosition.SelectedValue
            Dim rtn As Boolean
            ' The audit entry is written before the data change; sStatus is "Insert" or "Update"
            ' and strFCTDesc is empty on insert or when nothing changed.
            rtn = clsExtended.gf_AuditTrialInsert(inForm.Name, paramAuditTeamInitial.Value, inForm.cmbPosition.SelectedText, "", "", "", "", _
                                                  paramAuditorName.Value, "", "", "", "", strFCTDesc, sStatus, False)

            If rtn = False Then
                Return False
            End If
            ' IIf adds the output parameter only for inserts; updates pass Nothing in that
            ' position.
            Call clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, sSql, paramCompanyID, paramAuditorName, paramAuditTeamInitial, paramAuditTeamPosition, paramAuditTeamCode, IIf(sAuditTeamCode = "", paramAuditTeamCodeRet, Nothing))
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
        End Try
    End Function


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieve Data For A Specific Record
    ''' </summary>
    Overloads Function gf_RetrieveRecord(ByRef inForm As Object, ByRef sAuditTeamCode As String) As Boolean
        ' Loads one member of the current company into the edit controls; if no row matches, the
        ' controls keep their previous contents.
        Try


            Dim sSql As String
            Dim ds As DataSet

            sSql = "SELECT * FROM M_AuditTeam WHERE AuditTeamCode= '" & Replace(sAuditTeamCode, "'", "''") & "' AND CompanyID = '" & Replace(gCompanyID, "'", "''") & "'"
            ds = clsConnection.gf_ExecuteDataset(sSql)

            If ds.Tables(0).Rows.Count > 0 Then
                With ds.Tables(0).Rows(0)
                    ' Setting SelectedValue to the stored ParameterID makes the dropdown show the
                    ' matching description, provided gf_IntializeForm has already bound the list.
                    inForm.cmbPosition.SelectedValue = .Item("AuditorPosition")
                    inForm.txtName.Text = .Item("AuditorName")
                    inForm.txtInitial.Text = .Item("AuditorInitial")
                End With
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex)
        End Try
    End Function

    ''' <summary>
    ''' Checks the name first and then the initial, stopping at the first empty one, so at most one
    ''' error icon is shown. Text made only of spaces is not treated as empty.
    ''' </summary>
    Overloads Function gf_Validate(ByRef inForm As Object) As Boolean
        Try
            gf_Validate = True
            mdiMain.ErrorProvider.Clear()

            If inForm.txtName.Text = "" Then
                mdiMain.ErrorProvider.SetError(inForm.txtName, clsError.resourcesError.GetString("AuditName"))
                Return False
            End If

            If inForm.txtInitial.Text = "" Then
                mdiMain.ErrorProvider.SetError(inForm.txtInitial, clsError.resourcesError.GetString("AuditInitial"))
                Return False
            End If

            gf_Validate = gf_Validate

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
        End Try
    End Function


    ''' <summary>
    ''' Fills the ByRef outputs for one code: the position ID goes to sAuditorPosition and its
    ''' description to sPosition. The join also requires ParameterType AUDITTEAM, so a member whose
    ''' position lacks such a row returns nothing. Any exception is swallowed, leaving the outputs
    ''' as the caller passed them.
    ''' </summary>
    Private Overloads Function gf_RetrieveRecord(ByRef sFinCode As String, ByRef sAuditorName As String, ByRef sAuditorInitial As String, ByRef sAuditorPosition As String, ByRef sPosition As String) As Boolean
        Try
            Dim sSql As String
            Dim ds As New DataSet

            sSql = "SELECT AuditorName, AuditorInitial, AuditorPosition, " & _
                   "Description AS Position " & _
                   "FROM M_AuditTeam A WITH (NOLOCK) INNER JOIN M_SystemParameter B WITH (NOLOCK) " & _
                   "ON A.AuditorPosition = ParameterID " & _
                   "WHERE CompanyID = '" & Replace(gCompanyID, "'", "''") & "' AND " & _
                   "AuditTeamCode = '" & Replace(sFinCode, "'", "''") & "' AND " & _
                   "ParameterType = 'AUDITTEAM'"

            ds = clsConnection.gf_ExecuteDataset(sSql)

            With ds
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then
                            sAuditorName = .Rows(0).Item("AuditorName")
                            sAuditorInitial = .Rows(0).Item("AuditorInitial")
                            sAuditorPosition = .Rows(0).Item("AuditorPosition")
                            sPosition = .Rows(0).Item("Position")
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
        End Try
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Validate user Securities before save or delete
    ''' </summary>
    Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean
        ' Picks the save or the delete permission check for the AuditTeam form based on blnIsSave;
        ' if either check throws, the result is False.
        Try
            gf_ValidateUserSecurities = True

            If blnIsSave = True Then
                gf_ValidateUserSecurities = gf_ValidateAllowSaveForm("AuditTeam", UserGroupId)
            Else
                gf_ValidateUserSecurities = gf_ValidateAllowDeleteForm("AuditTeam", UserGroupId)
            End If

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False
        End Try
    End Function
#End Region

End Class
