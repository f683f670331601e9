''' <summary>
''' A Windows form for adding, editing and deleting user logins, with a summary grid tab and a
''' details tab. The toolbar, closing and tab-leave handlers all run the same chain through
''' pclsUser: a security check, field validation, then a save or delete, and they act only when
''' every step returns True. mblnDirty tracks unsaved edits: DataTextChanged sets it Dirty, and a
''' successful save, delete, record load or reset sets it Clean. iClickTime is 1 while a close is
''' being handled, so tabpDetails_Leave skips its own prompt. sUserId holds the login being edited
''' and is empty before a record is chosen.
''' </summary>
Public Class M_User
    Private pclsUser As New clsUser
    Private mblnDirty As clsData.Modified
    ''' <summary>
    ''' Set to 1 when a record is loaded from the grid and back to 0 when the summary tab is
    ''' re-entered.
    ''' </summary>
    Private iDeleteDirty As Integer
    Private sUserId As String
    Private iClickTime As Integer
    ''' <summary>
    ''' The group the loaded record had, passed to gf_SaveRecord beside the newly selected group; 0
    ''' after a reset.
    ''' </summary>
    Private PreviousGroupId As Integer
    Private dsData As New DataGridView
    ''' <summary>
    ''' Filter text taken from the grid's filter label and reapplied on return to the summary tab;
    ''' ".........." means no filter.
    ''' </summary>
    Private lFilter As String
    Private dtTable As DataTable

    Private Sub M_User_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim DialogResult As DialogResult

        ' Raised before the prompt so that focus leaving the details tab during the close does not
        ' raise a second save prompt.
        iClickTime = 1
        ' Yes runs the save chain, Cancel keeps the form open, and any other answer lets it close
        ' unsaved. Any failed step sets e.Cancel, so the edits stay on screen and iClickTime drops
        ' back to 0.
        Select Case clsData.gf_CloseForm2(Me, mblnDirty)
            Case DialogResult.Yes
                With pclsUser
                    If .gf_ValidateUserSecurities(True) Then
                        If .gf_Validate(MDIMain.ErrorProvider, txtUserId, txtUserName, txtPassword, txtRepassword, CmbUserGroup, sUserId, False) Then
                            If .gf_SaveRecord(sUserId, txtUserId, txtUserName, txtPassword, txtRepassword, CmbUserGroup, PreviousGroupId, Me.Name) Then
                                mblnDirty = clsData.Modified.Clean
                            Else
                                iClickTime = 0
                                e.Cancel = True
                            End If

                        Else
                            iClickTime = 0
                            e.Cancel = True
                        End If
                    Else
                        iClickTime = 0
                        e.Cancel = True
                    End If
                End With
            Case DialogResult.Cancel
                iClickTime = 0
                e.Cancel = True
        End Select
    End Sub

    Private Sub M_User_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With pclsUser
            .gf_SetMaxlengthVer2(Me, "M_User", Nothing)
            .gf_IntializeForm(dgvSummary, txtUserId, CmbUserGroup)
        End With
        sUserId = ""
        txtUserId.Focus()

        ' Only user groups 1 and 2 keep the Delete button.
        Select Case clsData.UserGroupId
            Case 1, 2
            Case Else
                tlbBsForm.ShowDeleteButton = False
        End Select
    End Sub

    Private Sub M_User_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        'Check View Rights
        If clsData.gf_ValidateAllowViewForm("AddUser", clsData.UserGroupId, False) = False Then
            Close()
        End If
        'End Check View Rights
    End Sub

    Private Sub tlbBsForm_ToolBarbtnSaveNNew_Click() Handles tlbBsForm.ToolBarbtnSaveNNew_Click
        With pclsUser
            If .gf_ValidateUserSecurities(True) Then
                If .gf_Validate(MDIMain.ErrorProvider, txtUserId, txtUserName, txtPassword, txtRepassword, CmbUserGroup, sUserId, False) Then
                    If .gf_SaveRecord(sUserId, txtUserId, txtUserName, txtPassword, txtRepassword, CmbUserGroup, PreviousGroupId, Me.Name) Then
                        ' After a save, the form is reset for a new entry; groups other than 1 and
                        ' 2 are sent back to the summary tab.
                        .gf_ClearFormVer2(Me)
                        ClearForm()
                        .gf_IntializeForm(dgvSummary, txtUserId, CmbUserGroup)
                        txtUserId.Focus()
                        mblnDirty = clsData.Modified.Clean
                        Select Case clsData.UserGroupId
                            Case 1, 2
                            Case Else
                                tabInfomation.SelectTab("tabpSummary")
                        End Select
                    End If
                End If
            End If
        End With
    End Sub

    Private Sub tlbBsForm_ToolBarbtnSaveNClose_Click() Handles tlbBsForm.ToolBarbtnSaveNClose_Click
        With pclsUser
            If .gf_ValidateUserSecurities(True) Then
                If .gf_Validate(MDIMain.ErrorProvider, txtUserId, txtUserName, txtPassword, txtRepassword, CmbUserGroup, sUserId, False) Then
                    If .gf_SaveRecord(sUserId, txtUserId, txtUserName, txtPassword, txtRepassword, CmbUserGroup, PreviousGroupId, Me.Name) Then
                        mblnDirty = clsData.Modified.Clean
                        Me.Close()
                    End If
                End If
            End If
        End With
    End Sub

    Private Sub tlbBsForm_ToolBarbtnDelete_Click() Handles tlbBsForm.ToolBarbtnDelete_Click
        With pclsUser
            ' Delete passes False to the security check and True to gf_Validate, the reverse of
            ' the save handlers.
            If .gf_ValidateUserSecurities(False) Then
                If .gf_Validate(MDIMain.ErrorProvider, txtUserId, txtUserName, txtPassword, txtRepassword, CmbUserGroup, sUserId, True) Then
                    If .gf_DeleteRecord(sUserId, Me.Name) Then
                        .gf_ClearFormVer2(Me)
                        ClearForm()
                        .gf_IntializeForm(dgvSummary, txtUserId, CmbUserGroup)
                        mblnDirty = clsData.Modified.Clean
                        tabInfomation.SelectTab("tabpSummary")
                        txtUserId.Focus()
                    End If
                End If
            End If
        End With
    End Sub

    Private Sub tlbBsForm_ToolBarbtnClose_Click() Handles tlbBsForm.ToolBarbtnClose_Click
        Dim DialogResult As DialogResult
        iClickTime = 1
        ' On Yes this reuses the save-and-close handler, which closes only if the save succeeds.
        ' Any other answer marks the form Clean, so a later FormClosing raises no prompt.
        DialogResult = clsData.gf_CloseForm(Me, mblnDirty)
        If DialogResult = DialogResult.Yes Then
            Call tlbBsForm_ToolBarbtnSaveNClose_Click()
        Else
            mblnDirty = clsData.Modified.Clean
        End If
        iClickTime = 0
    End Sub

    Private Sub DataTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUserId.TextChanged, txtUserName.TextChanged, txtPassword.TextChanged, txtRepassword.TextChanged, CmbUserGroup.SelectionChangeCommitted
        ' Any edit clears stale validation markers. The combo uses SelectionChangeCommitted, so
        ' only a user's pick marks it Dirty, not the SelectedValue set in RetrieveFormData.
        MDIMain.ErrorProvider.Clear()
        mblnDirty = clsData.Modified.Dirty
    End Sub

    Private Sub dgvSummary_labelAdd() Handles dgvSummary.labelAdd_Click
        With pclsUser
            .gf_ClearFormVer2(Me)
            ClearForm()
            .gf_IntializeForm(dgvSummary, txtUserId, CmbUserGroup)
        End With
        txtUserId.Focus()
        mblnDirty = clsData.Modified.Clean
        tabInfomation.SelectTab("tabpDetails")
    End Sub

    Private Sub dgvSummary_DoubleClick() Handles dgvSummary.DGV_Ext_CellDoubleClick
        If dgvSummary.dgvData.RowCount <= 0 Then
            Exit Sub
        End If
        ' The LoginId cell of the current row becomes the key for loading and for a later save or
        ' delete.
        sUserId = dgvSummary.dgvData.CurrentRow.Cells("LoginId").Value
        RetrieveFormData(sUserId)
        tabInfomation.SelectTab("tabpDetails")
        txtUserId.Focus()
        ' The filter is remembered only when the label is neither blank nor the ".........."
        ' placeholder.
        If dgvSummary.lblFilter.Text <> "" Then
            If dgvSummary.lblFilter.Text <> ".........." Then
                lFilter = dgvSummary.lblFilter.Text
            End If
        End If
        ' The text boxes filled by RetrieveFormData fire DataTextChanged, so the flag is reset to
        ' Clean only after loading.
        iDeleteDirty = 1
        mblnDirty = clsData.Modified.Clean
    End Sub

    Private Sub RetrieveFormData(ByVal sUserId As String)

        ' Only the first row of the first table is used. With no rows, the fields are left as they
        ' were.
        Dim ds As DataSet = pclsUser.gf_RetrieveRecord(sUserId, CmbUserGroup)
        Dim dt As DataTable

        dt = ds.Tables(0)

        If dt.Rows.Count > 0 Then
            txtUserId.Text = dt.Rows(0).Item("UserLogin")
            txtUserName.Text = dt.Rows(0).Item("UserName")
            txtPassword.Text = dt.Rows(0).Item("UserPassword")
            ' The login id is locked while editing an existing user, so the key cannot change.
            txtUserId.Enabled = False
            ' The retype box is filled with the stored password, so a password-match check passes
            ' without re-entry.
            txtRepassword.Text = txtPassword.Text
            PreviousGroupId = dt.Rows(0).Item("GroupId")
            CmbUserGroup.SelectedValue = dt.Rows(0).Item("GroupId")
            Select Case clsData.UserGroupId
                Case 1, 2
                    CmbUserGroup.Enabled = True
                Case Else
                    CmbUserGroup.Enabled = False
            End Select
        End If
    End Sub


    Private Sub ClearForm()
        txtUserId.Text = ""
        txtUserName.Text = ""
        txtPassword.Text = ""
        txtUserId.Enabled = True
        txtRepassword.Text = ""
        CmbUserGroup.SelectedText = ""
        PreviousGroupId = 0
        CmbUserGroup.Enabled = True
        ' The key is emptied, the same state Load sets before any record is chosen.
        sUserId = ""
    End Sub

    Private Sub tabpDetails_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabpDetails.Leave
        If iClickTime = 1 Then
            Exit Sub
        End If
        ' Prompts only when the tab control itself has focus. Yes saves through save-and-new,
        ' Cancel leaves the fields untouched, and any other answer discards the edits and resets
        ' the form.
        If tabInfomation.Focused Then
            Dim lCloseForm As DialogResult = clsData.gf_CloseForm(mblnDirty)
            If lCloseForm = DialogResult.Yes Then
                tlbBsForm_ToolBarbtnSaveNNew_Click()
            ElseIf lCloseForm <> DialogResult.Cancel Then
                With pclsUser
                    .gf_ClearFormVer2(Me)
                    ClearForm()
                    .gf_IntializeForm(dgvSummary, txtUserId, CmbUserGroup)
                End With
                mblnDirty = clsData.Modified.Clean
            End If
        End If
    End Sub

    Private Sub TabInfomation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabInfomation.Click
        If tabInfomation.SelectedIndex = 0 Then
            ' Unsaved edits block the switch by selecting the details page again.
            If mblnDirty = clsData.Modified.Dirty Then
                tabInfomation.SelectTab("tabpDetails")
                Exit Sub
            End If
            With pclsUser
                .gf_ClearFormVer2(Me)
                ClearForm()
                .gf_IntializeForm(dgvSummary, txtUserId, CmbUserGroup)
            End With
            MDIMain.ErrorProvider.Clear()
            mblnDirty = clsData.Modified.Clean
            iDeleteDirty = 0

            If lFilter = "" Or lFilter = ".........." Then
                Exit Sub
            End If

            dtTable = dgvSummary.dgvData.DataSource
            ' Skips the first and last columns; with 5 columns, i runs 1 to 3. Each string column
            ' overwrites RowFilter with a Like '%text%' match, with quotes doubled for the filter
            ' syntax. The loop stops at the first column with MaxLength above 0 whose filter
            ' leaves rows. If none does, the last filter set stays in place.
            For i = 1 To dtTable.Columns.Count - 2
                If dtTable.Columns.Item(i).DataType.Equals(GetType(String)) Then
                    dtTable.DefaultView.RowFilter = "" & dtTable.Columns.Item(i).ColumnName & " Like '%" & lFilter.Replace("'", "''") & "%'"
                End If
                If dtTable.Columns.Item(i).MaxLength > 0 Then
                    If dtTable.DefaultView.Count > 0 Then
                        dgvSummary.dgvData.DataSource = dtTable
                        Exit For
                    End If
                End If
            Next
        Else
            ' Moving to the details page only focuses the login box and captures the grid's
            ' current filter label.
            txtUserId.Focus()
            mblnDirty = clsData.Modified.Clean
            If dgvSummary.lblFilter.Text = ".........." Then
                Exit Sub
            Else
                lFilter = dgvSummary.lblFilter.Text
            End If

        End If

    End Sub

End Class
