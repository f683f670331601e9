' A Windows Forms editor for user groups, with a summary grid tab and a details tab. The current
' record's key is held in sGroupID, and mblnDirty tracks unsaved edits. Every save path runs the
' same steps through pclsUserGroup: a security check, then validation, then the save, and only a
' successful save clears the dirty flag. iClickTime is set to 1 while a close is being handled so
' that leaving the details tab does not prompt a second time. lFilter remembers the summary grid's
' filter text so it can be reapplied when the summary tab is reopened.
Option Explicit On

Imports FMergeUtilities
Imports LanleTor

Public Class M_UserGroup
    'Class member declaration
    Private pclsUserGroup As New clsUserGroup
    Private sGroupID As String
    ''' <summary>
    ''' Set to Dirty by text edits and reset to Clean after a save, clear, delete or record load.
    ''' </summary>
    Private mblnDirty As clsData.Modified
    ''' <summary>
    ''' Set to 1 when a record is loaded from the summary grid and back to 0 when the summary tab is
    ''' reopened.
    ''' </summary>
    Private iDeleteDirty As Integer
    ''' <summary>
    ''' Holds 1 while a close is being handled so that tabpDetails_Leave skips its save prompt;
    ''' every path that keeps the form open resets it to 0.
    ''' </summary>
    Private iClickTime As Integer
    Private dsData As New DataGridView
    ''' <summary>
    ''' Holds the last filter label text that was not the dotted placeholder; an empty value or the
    ''' placeholder means no filter.
    ''' </summary>
    Private lFilter As String
    Private dtTable As DataTable

    Private Sub M_UserGroup_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        iClickTime = 1
        ' Yes saves before closing and No closes without saving; any failed step cancels the close
        ' and resets iClickTime so later tab changes prompt again.
        Select Case clsData.gf_CloseForm2(Me, mblnDirty)
            Case DialogResult.Yes    'Save & Close

                'Check Security
                With pclsUserGroup
                    If .gf_ValidateUserSecurities(True) Then
                        If .gf_Validate(mdiMain.ErrorProvider, sGroupID, txtGroupName, txtDescription) Then  'Success Validating
                            If .gf_SaveRecord(sGroupID, dgCompany, txtGroupName, txtDescription, Me.Name) Then
                                mblnDirty = clsData.Modified.Clean
                            Else
                                iClickTime = 0
                                e.Cancel = True
                            End If
                        Else    'Fail Validating
                            iClickTime = 0
                            e.Cancel = True
                        End If
                    Else
                        iClickTime = 0
                        e.Cancel = True
                    End If
                End With


            Case DialogResult.No     'No Save Close

            Case DialogResult.Cancel 'Cancel Close

                iClickTime = 0
                e.Cancel = True
        End Select
    End Sub

    Private Sub M_UserGroup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Assign max length for inputting
        With pclsUserGroup
            ' The string key selects the max-length settings applied to the controls, then the
            ' summary and company grids are filled.
            .gf_SetMaxlengthVer2(Me, "M_New_UserGroup", Nothing)
            .gf_IntializeForm(dgvSummary, dgCompany)
        End With

        txtGroupName.Focus()

    End Sub


    Private Sub M_UserGroup_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' The view permission is checked after the form is shown, so a denied user's close still
        ' passes through the FormClosing handler.
        If Not clsData.gf_ValidateAllowViewForm("UserGroup", clsData.UserGroupId, False) Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' On success the form is cleared for the next entry and the key is emptied so the form no
    ''' longer refers to the saved record; on any failure the entered data stays in place.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNNew_Click() Handles tlbBsForm.ToolBarbtnSaveNNew_Click
        'Check Security
        With pclsUserGroup
            If .gf_ValidateUserSecurities(True) Then
                If .gf_Validate(mdiMain.ErrorProvider, sGroupID, txtGroupName, txtDescription) Then
                    If .gf_SaveRecord(sGroupID, dgCompany, txtGroupName, txtDescription, Me.Name) Then
                        'Clear Form and reload data, so user able to continue add data
                        .gf_ClearFormVer2(Me)
                        ClearForm()
                        .gf_IntializeForm(dgvSummary, dgCompany)
                        sGroupID = ""
                        txtGroupName.Focus()
                        mblnDirty = clsData.Modified.Clean
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' The flag is set to Clean before Close so the closing handler receives a clean state for a
    ''' record that was just saved.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNClose_Click() Handles tlbBsForm.ToolBarbtnSaveNClose_Click
        'Check Security
        With pclsUserGroup
            If .gf_ValidateUserSecurities(True) Then
                If .gf_Validate(mdiMain.ErrorProvider, sGroupID, txtGroupName, txtDescription) Then
                    If .gf_SaveRecord(sGroupID, dgCompany, txtGroupName, txtDescription, Me.Name) Then
                        mblnDirty = clsData.Modified.Clean
                        Me.Close()
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' This check passes False where the save paths pass True, and the result of gf_DeleteRecord is
    ''' not checked before the form is reset.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnDelete_Click() Handles tlbBsForm.ToolBarbtnDelete_Click
        'Check Security
        With pclsUserGroup
            If .gf_ValidateUserSecurities(False) Then
                .gf_DeleteRecord(sGroupID, Me.Name)
                sGroupID = ""
                .gf_ClearFormVer2(Me)
                ClearForm()
                .gf_IntializeForm(dgvSummary, dgCompany)
                mblnDirty = clsData.Modified.Clean
                tabInfomation.SelectTab("tabpSummary")
                txtGroupName.Focus()
            End If
        End With
    End Sub


    Private Sub tlbBsForm_ToolBarbtnClose_Click() Handles tlbBsForm.ToolBarbtnClose_Click
        iClickTime = 1
        Dim dlgResult As DialogResult = clsData.gf_CloseForm(Me, mblnDirty)
        If dlgResult = DialogResult.Yes Then
            tlbBsForm_ToolBarbtnSaveNClose_Click()
        ElseIf dlgResult = DialogResult.No Then
            ' Reset when the user chooses not to save.
            mblnDirty = clsData.Modified.Clean
        End If
        iClickTime = 0
    End Sub

    ''' <summary>
    ''' Assigning text in code, as ClearForm and RetrieveFormData do, also fires this handler, so
    ''' their callers set the flag back to Clean afterwards.
    ''' </summary>
    Private Sub DataTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGroupName.TextChanged, _
                                                                                                txtDescription.TextChanged
        mblnDirty = clsData.Modified.Dirty
    End Sub

    Private Sub dgvSummary_labelAdd() Handles dgvSummary.labelAdd_Click
        With pclsUserGroup
            .gf_ClearFormVer2(Me)
            ClearForm()
            .gf_IntializeForm(dgvSummary, dgCompany)
        End With

        txtGroupName.Focus()
        mblnDirty = clsData.Modified.Clean
        tabInfomation.SelectTab("tabpDetails")
    End Sub

    Private Sub dgvSummary_DoubleClick() Handles dgvSummary.DGV_Ext_CellDoubleClick
        'Selected record in summary grid always retrieve for viewing 
        If dgvSummary.dgvData.RowCount <= 0 Then
            Exit Sub
        End If
        sGroupID = CStr(dgvSummary.dgvData.CurrentRow.Cells("Fin_UserGroupCode").Value)
        RetrieveFormData(sGroupID)
        tabInfomation.SelectTab("tabpDetails")
        txtGroupName.Focus()
        ' In VB, comparing a string with Nothing treats Nothing as an empty string, so this skips
        ' an empty label.
        If dgvSummary.lblFilter.Text <> Nothing Then
            If dgvSummary.lblFilter.Text <> ".........." Then
                lFilter = dgvSummary.lblFilter.Text
            End If
        End If
        iDeleteDirty = 1
        mblnDirty = clsData.Modified.Clean
    End Sub

    Private Sub ClearForm()
        txtGroupName.Text = ""
        txtDescription.Text = ""
    End Sub

    ''' <summary>
    ''' The parameter hides the field of the same name. Only the first returned row is used, and if
    ''' no rows come back the text boxes keep their previous values.
    ''' </summary>
    Private Sub RetrieveFormData(ByVal sGroupID As String)
        Dim dtsGroup As DataSet
        With pclsUserGroup
            dtsGroup = .gf_RetrieveRecord(sGroupID)
            If dtsGroup.Tables(0).Rows.Count > 0 Then
                With dtsGroup.Tables(0)
                    If .Rows.Count > 0 Then
                        txtGroupName.Text = CStr(.Rows(0)("GroupName"))
                        txtDescription.Text = CStr(.Rows(0)("Description"))
                    End If
                End With
            End If
        End With
    End Sub

    Private Sub tabpDetails_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabpDetails.Leave
        If iClickTime = 1 Then
            Exit Sub
        End If

        'Ask to save or clear the form if focus moves to summary tab page from details tab
        If tabInfomation.Focused Then
            Dim lCloseForm As DialogResult = clsData.gf_CloseForm(mblnDirty)
            If lCloseForm = DialogResult.Yes Then
                tlbBsForm_ToolBarbtnSaveNNew_Click()
                ' Save & New sets the flag to Clean only on success, so a flag that is still dirty
                ' means the save failed.
                If mblnDirty <> clsData.Modified.Clean Then
                    ' Not saved, so stay on the details tab with the edits.
                    tabInfomation.SelectTab("tabpDetails")
                    Exit Sub
                End If
            ElseIf lCloseForm = DialogResult.Cancel Then
                Exit Sub
            Else
                With pclsUserGroup
                    .gf_ClearFormVer2(Me)
                    ClearForm()
                    .gf_IntializeForm(dgvSummary, dgCompany)
                End With
            End If
            mblnDirty = clsData.Modified.Clean
        End If
    End Sub

    Private Sub TabInfomation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabInfomation.Click

        ' Index 0 is the summary tab; while there are unsaved edits the details tab is selected
        ' again so they are not lost.
        If tabInfomation.SelectedIndex = 0 Then
            If mblnDirty = clsData.Modified.Dirty Then
                tabInfomation.SelectTab("tabpDetails")
                Exit Sub
            End If
            'Clear all data
            sGroupID = ""
            With pclsUserGroup
                .gf_ClearFormVer2(Me)
                ClearForm()
                .gf_IntializeForm(dgvSummary, dgCompany)
            End With
            mdiMain.ErrorProvider.Clear()
            mblnDirty = clsData.Modified.Clean
            iDeleteDirty = 0

            'if filter is nothing just exit this event
            If lFilter = "" Or lFilter = ".........." Then
                Exit Sub
            Else
                'if have filter then check have data in 1st row from summary grid
                'if have data then just exit this event
                dtTable = DirectCast(dgvSummary.dgvData.DataSource, DataTable)
                ' This skips the first and last columns; with 5 columns it checks 1, 2 and 3. Each
                ' string column's filter replaces the previous one, and the loop stops at the
                ' first column with a MaxLength whose filtered view has rows. A non-string column
                ' keeps the filter left by the column before it.
                For b_col As Integer = 1 To dtTable.Columns.Count - 2
                    If dtTable.Columns(b_col).DataType.Equals(GetType(System.String)) Then
                        ' Single quotes are doubled to escape them inside the RowFilter literal,
                        ' so O'Neil becomes 'O''Neil'.
                        dtTable.DefaultView.RowFilter = "" & dtTable.Columns(b_col).ColumnName & " Like '%" & lFilter.Replace("'", "''") & "%'"
                    End If
                    If dtTable.Columns(b_col).MaxLength > 0 Then
                        If dtTable.DefaultView.Count > 0 Then
                            dgvSummary.dgvData.DataSource = dtTable
                            Exit For
                        End If
                    End If
                Next
            End If

        Else
            ' A click that leaves another tab selected records the current filter label, unless it
            ' shows the placeholder, for the next return to the summary tab.
            txtGroupName.Focus()
            mblnDirty = clsData.Modified.Clean
            If dgvSummary.lblFilter.Text = ".........." Then
                Exit Sub
            Else
                lFilter = dgvSummary.lblFilter.Text
            End If
        End If

    End Sub

End Class
