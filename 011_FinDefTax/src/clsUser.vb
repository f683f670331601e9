Option Explicit On

Imports System.Data.SqlClient
Imports DrateTix.FMerge_TextBox
Imports DrateTix.FMerge_DataGridView_Ext

Public Class clsUser
    Inherits clsData

#Region "Overrides Function"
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
#End Region

    ''' <summary>
    ''' Fills the summary grid with the users the caller may see, then binds the group combo. The
    ''' user query depends on clsData.UserGroupId. Group 1 sees every user with an access row for
    ''' gCompanyID. Group 2 sees the same list without LoginId '1'. Any other group sees only its
    ''' own row, matched on gLoginId. DISTINCT collapses repeated access rows for one login into a
    ''' single grid line.
    ''' </summary>
    Public Overloads Function gf_IntializeForm(ByRef dgvSummary As DrateTix.FMerge_DataGridView_Ext, _
                                       ByRef txtUserId As DrateTix.FMerge_TextBox, _
                                       ByRef cboUserGroup As System.Windows.Forms.ComboBox) As Boolean

        Dim dtsListForm As New DataSet
        Dim strSQL As String = ""

        Try
            ' All three queries share the same join and the company filter, and differ only in the
            ' extra WHERE terms on M_User.LoginId.
            If clsData.UserGroupId = 1 Then
                strSQL = "SELECT DISTINCT M_User.* " _
                            & "FROM M_User WITH (NOLOCK) " _
                            & "INNER JOIN M_UserGroup_Access B WITH (NOLOCK) " _
                            & "ON M_User.LoginId = B.LoginId " _
                            & "WHERE B.CompanyId='" & gCompanyID & "'"
            ElseIf clsData.UserGroupId = 2 Then
                strSQL = "SELECT DISTINCT M_User.* " _
                            & "FROM M_User WITH (NOLOCK) " _
                            & "INNER JOIN M_UserGroup_Access B WITH (NOLOCK) " _
                            & "ON M_User.LoginId = B.LoginId " _
                            & "WHERE M_User.LoginId<>'1' AND B.CompanyId='" & gCompanyID & "'"
            Else
                strSQL = "SELECT DISTINCT M_User.* " _
                            & "FROM M_User WITH (NOLOCK) " _
                            & "INNER JOIN M_UserGroup_Access B WITH (NOLOCK) " _
                            & "ON M_User.LoginId = B.LoginId " _
                            & "WHERE M_User.LoginId='" & gLoginId & "' " _
                            & "AND B.CompanyId='" & gCompanyID & "'"
            End If

            ' Only the first table of the returned DataSet is used, both for the grid and for the
            ' combo query later on.
            dtsListForm = clsConnection.gf_ExecuteDataset(strSQL)

            With dgvSummary

                .dgvData.DataSource = dtsListForm.Tables(0)
                .dgvData.Refresh()

                ' These lookups use M_User column names, so renaming a column in M_User breaks
                ' this step; the resulting exception is handled by the Catch below.
                .dgvData.Columns("UserLogin").HeaderText = "User ID"
                .dgvData.Columns("UserName").HeaderText = "User Name"
                ' The key, password and group columns are hidden but stay in the bound table, so
                ' code reading the selected row can still get LoginId, UserPassword and GroupId.
                .dgvData.Columns("LoginId").Visible = False
                .dgvData.Columns("UserPassword").Visible = False
                .dgvData.Columns("GroupId").Visible = False

            End With

            'Retrieve all the UserGroup name

            If clsData.UserGroupId = 1 Then
                ' Group 1 is offered every group. Any other caller gets the list without code '1',
                ' so they cannot choose that group for a user.
                strSQL = "SELECT Fin_UserGroupCode,GroupName " _
                                                    & "FROM M_New_UserGroup WITH (NOLOCK) " _
                                                    & "ORDER BY GroupName"

            Else
                strSQL = "SELECT Fin_UserGroupCode,GroupName " _
                                                   & "FROM M_New_UserGroup WITH (NOLOCK) " _
                                                   & "WHERE Fin_UserGroupCode<>'1' " _
                                                   & "ORDER BY GroupName"

            End If

            ' The user DataSet is released before the variable is reused for the group list. The
            ' grid has already taken its table as DataSource.
            dtsListForm.Dispose()

            dtsListForm = clsConnection.gf_ExecuteDataset(strSQL)

            ' DropDownList stops typed values, so the combo text is always one of the listed group
            ' names.
            cboUserGroup.DropDownStyle = ComboBoxStyle.DropDownList
            cboUserGroup.DataSource = dtsListForm.Tables(0)
            ' DisplayMember and ValueMember are picked by position: column 1 (GroupName) and
            ' column 0 (Fin_UserGroupCode). Reordering the SELECT list would swap them.
            cboUserGroup.DisplayMember = dtsListForm.Tables(0).Columns(1).ToString
            cboUserGroup.ValueMember = dtsListForm.Tables(0).Columns(0).ToString

            txtUserId.Enabled = True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Function

    ''' <summary>
    ''' Loads login, name, password and GroupId for one LoginId, limited to its access row in
    ''' gCompanyID. A user with no access row for this company gives an empty table. On an exception
    ''' the handler runs and Nothing is returned, so callers must check before reading Tables(0).
    ''' </summary>
    Public Overloads Function gf_RetrieveRecord(ByRef MUserId As String, _
                                        ByRef cboUserGroup As System.Windows.Forms.ComboBox) As System.Data.DataSet
        Dim strSql As String
        Try
            strSql = "SELECT A.UserLogin, A.UserName, A.UserPassword, B.GroupId " _
                   & "FROM M_User A WITH (NOLOCK) " _
                   & "INNER JOIN M_UserGroup_Access B WITH (NOLOCK) " _
                   & "ON A.LoginId = B.LoginId " _
                   & "WHERE A.LoginId = '" & MUserId & "' AND B.LoginId = '" & MUserId & "' " _
                   & "AND B.CompanyId = '" & gCompanyID & "' "

            gf_RetrieveRecord = clsConnection.gf_ExecuteDataset(strSql)

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_RetrieveRecord = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Validates the user form and stops at the first failure, so at most one ErrorProvider mark is
    ''' shown at a time. Save mode (bIsDelete False) checks the fields in screen order. Delete mode
    ''' skips the field checks and only checks the default users and access rows in other companies.
    ''' The result starts True and is set False at each failed step.
    ''' </summary>
    Public Overloads Function gf_Validate(ByRef ErrorProvider As ErrorProvider, _
                                  ByRef txtUserId As DrateTix.FMerge_TextBox, _
                                  ByRef txtUserName As DrateTix.FMerge_TextBox, _
                                  ByRef txtPassword As DrateTix.FMerge_TextBox, _
                                  ByRef txtRepassword As DrateTix.FMerge_TextBox, _
                                  ByRef cboUserGroup As System.Windows.Forms.ComboBox, _
                                  ByRef sUserId As String, _
                                  Optional ByRef bIsDelete As Boolean = False) As Boolean
        Dim sErrMsg As String
        Dim dtsCheck As System.Data.DataSet

        Try
            Dim sFirstLetter As String
            Dim sLastLetter As String

            gf_Validate = True

            ' Marks left from an earlier attempt are removed before the new checks start.
            ErrorProvider.Clear()

            '--- check whether the values are keyed in or selected
            If txtUserId.Text = "" Then
                ErrorProvider.SetError(txtUserId, clsError.resourcesError.GetString("UserID"))
                gf_Validate = False
                Exit Function
            End If

            If Not bIsDelete Then

                ' Check the redundant UserId
                If Not gf_Validate(ErrorProvider, txtUserId, sUserId) Then
                    gf_Validate = False
                    Exit Function
                End If

                ' Check the UserId
                If Not txtUserId.Text.Trim = "" Then
                    ' Check whether contain Space
                    If txtUserId.Text.Contains(" ") Then
                        ErrorProvider.SetError(txtUserId, clsError.resourcesError.GetString("UserIDSpace"))
                        gf_Validate = False
                        Exit Function
                    End If
                End If

                ' Check the User Name
                If Not txtUserName.Text.Trim = "" Then
                    ' First Letter
                    sFirstLetter = txtUserName.Text.Substring(0, 1)
                    If sFirstLetter = " " Then
                        sErrMsg = "User name contains ""space"" in front of the description. Please remove the space in front of the description"
                        ErrorProvider.SetError(txtUserName, sErrMsg)
                        gf_Validate = False
                        Exit Function
                    End If

                    ' Last Letter
                    sLastLetter = txtUserName.Text.Substring(txtUserName.Text.Length - 1, 1)
                    If sLastLetter = " " Then
                        sErrMsg = "User name contains ""space"" at the end of the description. Please remove the space at the end of the description"
                        ErrorProvider.SetError(txtUserName, sErrMsg)
                        gf_Validate = False
                        Exit Function
                    End If
                End If

                ' Check the Password
                If txtPassword.Text = "" Then
                    ErrorProvider.SetError(txtPassword, clsError.resourcesError.GetString("UserPassword"))
                    gf_Validate = False
                    Exit Function
                End If

                If txtRepassword.Text = "" Then
                    ErrorProvider.SetError(txtRepassword, clsError.resourcesError.GetString("UserRepassword"))
                    gf_Validate = False
                    Exit Function
                End If

                ' Check whether contain Space
                If Not txtPassword.Text.Trim = "" Then
                    ' Check whether contain Space
                    If txtPassword.Text.Contains(" ") Then
                        ErrorProvider.SetError(txtPassword, clsError.resourcesError.GetString("UserPasswordSpace"))
                        gf_Validate = False
                        Exit Function
                    End If
                End If

                ' Confirm the correctness of the password 
                If txtRepassword.Text <> txtPassword.Text Then
                    ErrorProvider.SetError(txtRepassword, clsError.resourcesError.GetString("Confirmpassword"))
                    gf_Validate = False
                    Exit Function
                End If

                ' Usergroup
                If cboUserGroup.Text.Trim = "" Then
                    ErrorProvider.SetError(cboUserGroup, clsError.resourcesError.GetString("UserGroup"))
                    gf_Validate = False
                    Exit Function
                End If

            End If


            ' Check whether this user is assigned to other company
            If bIsDelete Then
                ' CDbl needs a numeric sUserId. A non-numeric value raises an exception, which the
                ' Catch turns into a False result. LoginIds 1 and 2 can never be deleted.
                If CDbl(sUserId) = 1 Or CDbl(sUserId) = 2 Then
                    gclsError.gf_ErrorHandler("DefaultUserDel", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, True)
                    gf_Validate = False
                    Exit Function
                End If

                dtsCheck = New System.Data.DataSet
                ' COUNT(*) always returns exactly one row, so the inner test decides. A count of 2
                ' or more access rows for this login, for example one per company, blocks the
                ' delete.
                dtsCheck = clsConnection.gf_ExecuteDataset("SELECT COUNT(*) AS Count FROM M_UserGroup_Access WITH (NOLOCK) WHERE LoginId='" & sUserId & "'")
                If dtsCheck.Tables(0).Rows.Count > 0 Then
                    If dtsCheck.Tables(0).Rows(0).Item("Count") > 1 Then
                        Dim sAppname As String = Application.ProductName & _
                                 " " & Application.ProductVersion

                        ' This message goes straight to MessageBox, titled with the product name
                        ' and version, rather than through gclsError.
                        MessageBox.Show("Not allow to delete because this user is assigned to other company.", sAppname, MessageBoxButtons.OK)

                        gf_Validate = False
                        Exit Function
                    End If
                End If
            End If

            ' Reaching this line leaves gf_Validate True from the start of the method.
            Exit Function

        Catch ex As Exception
            ' Any exception makes validation fail, so callers never go on with a save or delete
            ' after an error here.
            gf_Validate = False
            gclsError.gf_ErrorHandler(ex, False)
        End Try

    End Function

    ''' <summary>
    ''' Duplicate-login check: it returns False and marks txtObject when another M_User row already
    ''' has this UserLogin. Quotes in the typed login are doubled so the text stays inside the SQL
    ''' literal. With an empty sUserId every row is searched; otherwise that LoginId is left out, so
    ''' an edited user keeping its own login passes.
    ''' </summary>
    Private Overloads Function gf_Validate(ByRef ErrorProvider As ErrorProvider, _
                                  ByRef txtObject As DrateTix.FMerge_TextBox, _
                                  ByRef sUserId As String) As Boolean
        Dim dtsCheck As System.Data.DataSet
        Dim strSql As String

        Try
            gf_Validate = True
            ' This clears the marks again, which is harmless when called from the public overload
            ' since it has just cleared them.
            ErrorProvider.Clear()

            strSql = " SELECT * FROM M_User WITH (NOLOCK) WHERE UserLogin = '" & txtObject.Text.Replace("'", "''") & "' "
            If Not sUserId = "" Then strSql = strSql & " AND LoginId <> '" & sUserId & "'"
            dtsCheck = clsConnection.gf_ExecuteDataset(strSql)

            With dtsCheck
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then ' record is found
                            ErrorProvider.SetError(txtObject, clsError.resourcesError.GetString("RedundantUserId"))
                            Return False
                        End If
                    End With
                End If
            End With

        Catch ex As Exception
            gf_Validate = False
            gclsError.gf_ErrorHandler(ex, False)
        End Try

    End Function

    ''' <summary>
    ''' Saves one user and returns True once the stored procedure call has run. If MUserId exists in
    ''' M_User, the update procedure is used and the old name is read for the audit text. Otherwise
    ''' the typed login is checked against all existing logins, ignoring case, and the insert
    ''' procedure returns the new key. The audit row is written before the procedure. Group access
    ''' is then saved, except for MUserId "2".
    ''' </summary>
    Public Overloads Function gf_SaveRecord(ByRef MUserId As String, _
                                    ByRef txtUserId As DrateTix.FMerge_TextBox, _
                                    ByRef txtUserName As DrateTix.FMerge_TextBox, _
                                    ByRef txtPassword As DrateTix.FMerge_TextBox, _
                                    ByRef txtRepassword As DrateTix.FMerge_TextBox, _
                                    ByRef cboUserGroup As System.Windows.Forms.ComboBox, _
                                    ByRef PreviousGroupId As Integer, _
                                    ByRef sFormName As String) As Boolean

        Dim prmLoginId As SqlParameter
        Dim prmLoginIdRtn As SqlParameter
        Dim prmUserLogin As SqlParameter
        Dim prmUserName As SqlParameter
        Dim prmUserPassword As SqlParameter
        Dim SPName As String
        Dim sKey As String = ""
        Dim sValue As String = ""
        Dim sAudStatus As String = ""
        Dim strUserName As String = ""

        Try
            Dim dtsCheck As DataSet
            Dim alUserId As New ArrayList
            Dim item As Integer

            prmLoginId = New SqlParameter("@LoginId", SqlDbType.Int)
            prmUserLogin = New SqlParameter("@UserLogin", SqlDbType.NVarChar, 20)
            prmUserName = New SqlParameter("@UserName", SqlDbType.NVarChar, 100)
            prmUserPassword = New SqlParameter("@UserPassword", SqlDbType.NVarChar, 20)
            prmLoginIdRtn = New SqlParameter("@LoginIdRtn", SqlDbType.Int)

            ' An empty ID marks a new user. It is replaced with 0 so the lookup and CDbl below
            ' work; because MUserId is ByRef, the caller's variable becomes "0".
            If MUserId = "" Then
                MUserId = 0
            End If

            dtsCheck = clsConnection.gf_ExecuteDataset("SELECT * FROM M_User WITH (NOLOCK) WHERE LoginId ='" & MUserId & "'")


            If dtsCheck.Tables(0).Rows.Count > 0 Then
                ' This is the private three-string overload. If it fails, Exit Function leaves the
                ' result at its default False.
                If Not gf_RetrieveRecord(MUserId, sKey, strUserName) Then
                    Exit Function
                End If

                ' Audit Trail
                If strUserName <> txtUserName.Text Then
                    sValue = "User name been change from """ & strUserName & """ to """ & txtUserName.Text & """"
                End If

                SPName = "Finproc_M_UserUpdate"

                ' On update both parameters carry the existing key. The IIf below passes
                ' prmLoginIdRtn only when MUserId is 0, so the update procedure never receives it.
                prmLoginIdRtn.Value = MUserId
                prmLoginId.Value = MUserId

                sAudStatus = "Update"

            Else
                dtsCheck.Dispose()

                ' Every login is loaded and compared in lower case. "Amy" typed while "amy" exists
                ' fails here with InvalidUserLogin, and the function returns False.
                dtsCheck = clsConnection.gf_ExecuteDataset("SELECT * FROM M_User WITH (NOLOCK)")

                With dtsCheck.Tables(0)
                    If .Rows.Count > 0 Then

                        For item = 0 To dtsCheck.Tables(0).Rows.Count - 1
                            alUserId.Add(.Rows(item).Item("UserLogin"))
                        Next

                    End If
                End With

                For item = 0 To alUserId.Count - 1
                    If txtUserId.Text.ToLower = alUserId.Item(item).ToString.ToLower Then
                        gclsError.gf_ErrorHandler("InvalidUserLogin", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                        Exit Function
                    End If
                Next

                SPName = "Finproc_M_UserInsert"
                ' Output direction lets the insert procedure write the new LoginId into
                ' prmLoginIdRtn.Value, which is then handed to SaveM_UserGroup_Access.
                prmLoginIdRtn.Direction = ParameterDirection.Output

                sAudStatus = "Insert"
            End If

            prmUserLogin.Value = txtUserId.Text
            prmUserName.Value = txtUserName.Text
            prmUserPassword.Value = txtPassword.Text


            '--- Added audit rec for insertion ---
            If Not clsExtended.gf_AuditTrialInsert(sFormName, prmUserLogin.Value, "", "", "", "", "", prmUserName.Value, _
                                        "", "", "", "", sValue, sAudStatus, False) Then
                gf_SaveRecord = False
                Exit Function
            End If


            ' The last argument is prmLoginIdRtn for inserts (MUserId 0) and Nothing for updates.
            clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, SPName, _
                                                        prmLoginId, _
                                                        prmUserLogin, _
                                                        prmUserName, _
                                                        prmUserPassword, _
                                                        IIf(CDbl(MUserId) = 0, prmLoginIdRtn, Nothing))
            gf_SaveRecord = True


            ' For LoginId "2" only the M_User row is saved; its access rows are left as they are.
            If MUserId = "2" Then
                Exit Function
            Else
                ' On insert prmLoginIdRtn.Value holds the new key; on update it was set to
                ' MUserId. Either way it is converted to Integer for RtnLoginId. Errors inside
                ' this call are handled there, so gf_SaveRecord stays True.
                SaveM_UserGroup_Access(cboUserGroup, MUserId, prmLoginIdRtn.Value, PreviousGroupId)
            End If

            Exit Function

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

    ''' <summary>
    ''' Keeps M_UserGroup_Access in line with the chosen group. A new user in group 2 gets one row
    ''' per company in M_CompanyProfile; any other group gets one row for gCompanyID. For an
    ''' existing user nothing happens unless the group changed. Leaving group 2 replaces all rows
    ''' with one for the current company. Moving between other groups updates only the current
    ''' company's row. Entering group 2 replaces all rows with one per company.
    ''' </summary>
    Private Sub SaveM_UserGroup_Access(ByRef cboUserGroup As System.Windows.Forms.ComboBox, _
                                            ByRef MUserId As String, _
                                            ByRef RtnLoginId As Integer, _
                                            ByRef PreviousGroupId As Integer)

        Dim DtsGroup As New DataSet
        Dim DtsComp As New DataSet

        Try
            Dim item As Integer

            ' MUserId is 0 only for a new user, because gf_SaveRecord turned an empty ID into 0
            ' before calling here.
            If CDbl(MUserId) = 0 Then
                'insert into M_UserGroup_Access
                If cboUserGroup.SelectedValue = 2 Then
                    DtsComp = clsConnection.gf_ExecuteDataset("SELECT CompanyID " _
                                                      & "FROM M_CompanyProfile WITH (NOLOCK)")

                    With DtsComp.Tables(0)
                        If .Rows.Count > 0 Then
                            For item = 0 To .Rows.Count - 1

                                ' gf_ExecuteDataset is used to run the INSERT; the returned
                                ' DataSet is not read.
                                DtsGroup = clsConnection.gf_ExecuteDataset("Insert INTO M_UserGroup_Access(GroupId, CompanyId, LoginId) " _
                                                                & "VALUES ('2','" & .Rows(item).Item("CompanyID") & "','" & RtnLoginId & "')")
                            Next
                        End If
                    End With
                Else
                    DtsGroup = clsConnection.gf_ExecuteDataset("Insert INTO M_UserGroup_Access(GroupId, CompanyId, LoginId) " _
                                                                & "VALUES ('" & cboUserGroup.SelectedValue & "', " _
                                                                & "'" & gCompanyID & "','" & RtnLoginId & "')")
                End If
            Else
                ' PreviousGroupId comes from the caller. If it is equal to the selected group, the
                ' access rows are left untouched.
                If PreviousGroupId <> cboUserGroup.SelectedValue Then
                    ' Users may not change their own group. The method returns without writing,
                    ' while the user row itself has already been saved.
                    If MUserId = gLoginId Then
                        gclsError.gf_ErrorHandler("EditUserGroup", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, True)
                        Return
                    End If

                    If cboUserGroup.SelectedValue <> 2 Then
                        DtsComp = clsConnection.gf_ExecuteDataset("SELECT GroupId " _
                                                                & "FROM M_UserGroup_Access WITH (NOLOCK) " _
                                                                & "WHERE LoginId='" & MUserId & "'")
                        With DtsComp.Tables(0)
                            If .Rows.Count > 0 Then
                                ' Only the first access row is checked. A group 2 user is given
                                ' group 2 rows for every company, so one row is enough to tell.
                                If .Rows(0).Item("GroupId") = 2 Then
                                    DtsGroup = clsConnection.gf_ExecuteDataset("DELETE FROM M_UserGroup_Access " _
                                                                               & "WHERE LoginId='" & MUserId & "'")
                                    DtsGroup.Dispose()

                                    DtsGroup = clsConnection.gf_ExecuteDataset("Insert INTO M_UserGroup_Access(GroupId, CompanyId, LoginId) " _
                                                                                    & "VALUES ('" & cboUserGroup.SelectedValue & "', " _
                                                                                    & " '" & gCompanyID & "', '" & MUserId & "') ")
                                Else
                                    ' Only the row for gCompanyID changes; the user's rows for
                                    ' other companies keep their GroupId.
                                    DtsGroup = clsConnection.gf_ExecuteDataset("Update M_UserGroup_Access " _
                                                                            & "SET GroupId='" & cboUserGroup.SelectedValue & "' " _
                                                                            & "WHERE CompanyId='" & gCompanyID & "' " _
                                                                            & "AND LoginId='" & MUserId & "' ")


                                End If
                            End If
                        End With
                    Else
                        'delete all item on the M_UserGroup_Access tables
                        DtsGroup = clsConnection.gf_ExecuteDataset("DELETE FROM M_UserGroup_Access " _
                                                                   & "WHERE LoginId='" & MUserId & "'")

                        ' The old rows were removed above, so this loop leaves exactly one group 2
                        ' row per company.
                        DtsComp = clsConnection.gf_ExecuteDataset("SELECT CompanyID " _
                                                                  & "FROM M_CompanyProfile WITH (NOLOCK)")


                        With DtsComp.Tables(0)
                            If .Rows.Count > 0 Then
                                For item = 0 To .Rows.Count - 1
                                    ' The result of the previous statement is released before the
                                    ' variable is reused on each pass.
                                    DtsGroup.Dispose()
                                    DtsGroup = clsConnection.gf_ExecuteDataset("Insert INTO M_UserGroup_Access(GroupId, CompanyId, LoginId) " _
                                                                    & "VALUES ('2','" & .Rows(item).Item("CompanyID") & "','" & MUserId & "')")

                                Next
                            End If
                        End With
                    End If

                End If
            End If


        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)

        End Try

    End Sub

    ''' <summary>
    ''' Reads UserLogin and UserName for one LoginId into the ByRef strings. It returns True even
    ''' when no row is found, leaving both strings as the caller passed them, for example "". A
    ''' DBNull in either column cannot be converted to String, so the Catch returns False.
    ''' </summary>
    Private Overloads Function gf_RetrieveRecord(ByRef sLoginID As String, _
                                       ByRef sUserLogin As String, _
                                       ByRef sUserName As String) As Boolean
        Dim dtsUser As DataSet
        Dim strSQL As String

        Try
            dtsUser = New DataSet
            strSQL = "SELECT UserLogin, UserName FROM M_User WITH (NOLOCK) WHERE LoginId = '" & sLoginID & "'"

            dtsUser = clsConnection.gf_ExecuteDataset(strSQL)

            With dtsUser
                If .Tables.Count > 0 Then
                    With .Tables(0)
                        If .Rows.Count > 0 Then ' record is found

                            sUserLogin = .Rows(0).Item("UserLogin")
                            sUserName = .Rows(0).Item("UserName")

                        End If
                    End With
                End If
            End With

            gf_RetrieveRecord = True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_RetrieveRecord = False
        End Try
    End Function

    ''' <summary>
    ''' Deletes one user after several guards. An empty ID and LoginIds 1 and 2 are refused before
    ''' the Try. The caller's own login is refused, and the delete needs a Yes from gf_DeleteInfo.
    ''' The audit row is then written, the delete procedure runs, and all of the user's access rows
    ''' in every company are removed.
    ''' </summary>
    Public Overloads Function gf_DeleteRecord(ByRef sMUserId As String, _
                                     ByRef sFormName As String) As Boolean

        Dim prmLoginId As SqlParameter
        Dim SPName As String = ""
        Dim dts As DataSet

        ' The result is reset to False on every refusal or failure below.
        gf_DeleteRecord = True

        If sMUserId = "" Then
            gclsError.gf_ErrorHandler("ErrorDelete", MessageBoxButtons.OK, MessageBoxIcon.Error, True)
            gf_DeleteRecord = False
            Exit Function
        Else

            If CDbl(sMUserId) = 1 Or CDbl(sMUserId) = 2 Then
                gclsError.gf_ErrorHandler("UserGroupDelete", MessageBoxButtons.OK, MessageBoxIcon.Error, True)
                gf_DeleteRecord = False
                Exit Function
            End If
        End If

        Try

            prmLoginId = New SqlParameter("@LoginId", SqlDbType.Int)

            ' The ID is compared as a string with gLoginId, so the signed-in user cannot delete
            ' their own account.
            If sMUserId <> gLoginId Then
                ' Any answer other than DialogResult.Yes returns False with nothing changed.
                If gf_DeleteInfo(clsData.Modified.Dirty, False) = DialogResult.Yes Then

                    Dim sUserLogin As String = ""
                    Dim sUserName As String = ""

                    ' The login and name are read before the delete so the audit row can still
                    ' record them.
                    If Not gf_RetrieveRecord(sMUserId, sUserLogin, sUserName) Then
                        gf_DeleteRecord = False
                        Exit Function
                    End If

                    ' Audit Trail
                    If Not clsExtended.gf_AuditTrialInsert(sFormName, sUserLogin, "", "", "", "", "", sUserName, _
                                                "", "", "", "", "", "Delete", False) Then
                        gf_DeleteRecord = False
                        Exit Function
                    End If

                    SPName = "Finproc_M_UserDelete"

                    prmLoginId.Value = sMUserId

                    clsConnection.gf_ExecuteStoredProcedure(CommandType.StoredProcedure, SPName, prmLoginId)

                    ' Access rows are removed by LoginId with no company filter, after the
                    ' procedure has run.
                    dts = clsConnection.gf_ExecuteDataset("DELETE FROM M_UserGroup_Access " _
                                                            & "WHERE LoginId='" & sMUserId & "'")

                Else
                    gf_DeleteRecord = False
                    Exit Function
                End If
            Else
                gclsError.gf_ErrorHandler("UserGroupDelete", MessageBoxButtons.OK, MessageBoxIcon.Error, True)
                gf_DeleteRecord = False
                Exit Function
            End If

            gf_DeleteRecord = True

        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
            gf_DeleteRecord = False
        End Try

        Exit Function

    End Function

    ''' <summary>
    ''' Chooses the save or delete permission check for the "AddUser" form, using the caller's
    ''' UserGroupId. An exception gives False, which denies the action.
    ''' </summary>
    Public Function gf_ValidateUserSecurities(ByRef blnIsSave As Boolean) As Boolean

        Try
            gf_ValidateUserSecurities = True

            If blnIsSave = True Then
                gf_ValidateUserSecurities = gf_ValidateAllowSaveForm("AddUser", UserGroupId)

            Else
                gf_ValidateUserSecurities = gf_ValidateAllowDeleteForm("AddUser", UserGroupId)

            End If



        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
            gf_ValidateUserSecurities = False
        End Try

    End Function
End Class
