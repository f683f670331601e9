''' <summary>
''' A single-table maintenance form with a summary grid tab and a details tab, where each record is
''' a code and a description. All data work goes through pclsMARAssetType: it checks permissions,
''' validates, saves, deletes, retrieves and reloads the grid. The form's own fields carry the
''' shared state. sFinCode holds the current record's key, mblnDirty tracks unsaved edits and
''' iCurRow is the grid position used by Up/Down. iClickTime silences the tab-leave prompt while a
''' close is under way, and lFilter is the grid filter text that is reapplied when returning to the
''' summary tab.
''' </summary>
Public Class M_AR_AssetType
    Inherits bsForm

    Private pclsMARAssetType As New clsMARAssetType
    ''' <summary>
    ''' Key of the record shown in the details tab, or empty after Add, Delete or Save &amp; New;
    ''' passed to validate, save, delete and retrieve.
    ''' </summary>
    Dim sFinCode As String
    ''' <summary>
    ''' Set to Dirty by any edit in the two text boxes and reset to Clean after every load, save or
    ''' clear; close, navigation and tab switching all consult it.
    ''' </summary>
    Dim mblnDirty As clsData.Modified
    ''' <summary>
    ''' Becomes 1 when a row is opened by double-click and 0 when the summary tab is shown again;
    ''' handed to the delete confirmation.
    ''' </summary>
    Dim iDeleteDirty As Integer
    ''' <summary>
    ''' Grid row index of the displayed record; only NavigateUp/NavigateDown and the double-click
    ''' handler change it.
    ''' </summary>
    Dim iCurRow As Integer
    ''' <summary>
    ''' 1 while a close prompt is being handled, so tabpDetails_Leave does not ask a second time;
    ''' put back to 0 whenever the close is abandoned.
    ''' </summary>
    Dim iClickTime As Integer
    Private dsData As New DataGridView
    ''' <summary>
    ''' Last filter text taken from the summary grid's label, never the ".........." placeholder.
    ''' </summary>
    Dim lFilter As String
    Dim dtTable As DataTable

    ''' <summary>
    ''' On Yes, this runs the same security, validate and save chain as the save buttons, and a
    ''' failure at any step cancels the close. No closes without saving.
    ''' </summary>
    Private Sub M_AR_AssetType_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Set before the prompt because leaving the details tab during the close would otherwise
        ' raise its own save prompt.
        iClickTime = 1
        Select Case gf_CloseForm2(Me, mblnDirty)
            Case DialogResult.Yes
                With pclsMARAssetType
                    If .gf_ValidateUserSecurities(True) Then
                        If .gf_Validate(mdiMain.ErrorProvider, txtMainCategoryCode, txtDescription, sFinCode) Then
                            If .gf_SaveRecord(sFinCode, txtMainCategoryCode, txtDescription, Me.Name) Then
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
            Case DialogResult.No

            Case DialogResult.Cancel
                iClickTime = 0
                e.Cancel = True
        End Select
    End Sub

    Private Sub M_AR_AssetType_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        With pclsMARAssetType
            ' Limits are applied and the grid is filled first. The flag is cleared last, since
            ' filling controls can raise TextChanged, which marks the form Dirty.
            .gf_SetMaxlengthVer2(Me, "M_AR_AssetsType", Nothing)
            .gf_IntializeForm(dgvSummary)
        End With
        mblnDirty = clsData.Modified.Clean
    End Sub

    Private Sub M_AR_AssetType_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' If the user's group may not view the "MultiSetup" form, the form closes as soon as it
        ' appears.
        Dim allowView As Boolean = gf_ValidateAllowViewForm("MultiSetup", UserGroupId, False)
        If allowView = False Then
            Close()
        End If
    End Sub
    Private Sub dgvSummary_labelAdd_Click() Handles dgvSummary.labelAdd_Click
        ' An empty key sets up a new entry. Clean is reset after the clear, because clearing the
        ' text boxes raises TextChanged.
        sFinCode = ""
        pclsMARAssetType.gf_ClearFormVer2(Me)
        tabInfomation.SelectTab("tabpDetails")
        txtMainCategoryCode.Focus()
        mblnDirty = clsData.Modified.Clean
    End Sub

    Private Sub tlbBsForm_ToolBarbtnDelete_Click() Handles tlbBsForm.ToolBarbtnDelete_Click
        With pclsMARAssetType
            ' Delete goes ahead only after the permission check (False argument), key validation
            ' and a Yes to the confirmation. The grid is then reloaded and the view returns to the
            ' summary.
            If .gf_ValidateUserSecurities(False) Then
                If .gf_Validate(sFinCode) Then
                    If gf_DeleteInfo(iDeleteDirty, False) = DialogResult.Yes Then
                        .gf_DeleteRecord(sFinCode, Me.Name)
                        .gf_IntializeForm(dgvSummary)
                        .gf_ClearFormVer2(Me)
                        sFinCode = ""
                        mblnDirty = clsData.Modified.Clean
                        tabInfomation.SelectTab("tabpSummary")
                    End If
                End If
            End If
        End With
    End Sub
    Private Sub tlbBsForm_ToolBarbtnSaveNClose_Click() Handles tlbBsForm.ToolBarbtnSaveNClose_Click
        With pclsMARAssetType
            If .gf_ValidateUserSecurities(True) Then
                If .gf_Validate(mdiMain.ErrorProvider, txtMainCategoryCode, txtDescription, sFinCode) Then
                    If .gf_SaveRecord(sFinCode, txtMainCategoryCode, txtDescription, Me.Name) Then
                        ' Marked Clean before Close so that the FormClosing handler sees no
                        ' pending edits.
                        mblnDirty = clsData.Modified.Clean
                        Me.Close()
                    End If
                End If
            End If
        End With
    End Sub

    Private Sub tlbBsForm_ToolBarbtnSaveNNew_Click() Handles tlbBsForm.ToolBarbtnSaveNNew_Click
        With pclsMARAssetType
            If .gf_ValidateUserSecurities(True) Then
                If .gf_Validate(mdiMain.ErrorProvider, txtMainCategoryCode, txtDescription, sFinCode) Then
                    ' After a successful save, the grid is reloaded and the fields are emptied for
                    ' the next entry.
                    If .gf_SaveRecord(sFinCode, txtMainCategoryCode, txtDescription, Me.Name) Then
                        .gf_ClearFormVer2(Me)
                        .gf_IntializeForm(dgvSummary)
                        sFinCode = ""
                        txtMainCategoryCode.Focus()
                        mblnDirty = clsData.Modified.Clean
                    End If
                End If
            End If
        End With
    End Sub

    Private Sub tlbBsForm_ToolBarbtnClose_Click() Handles tlbBsForm.ToolBarbtnClose_Click

        iClickTime = 1
        ' Yes reuses Save & Close. No only drops the Dirty flag. iClickTime is 1 only for the
        ' length of this prompt.
        Dim dlgResult As DialogResult = gf_CloseForm(Me, mblnDirty)
        If dlgResult = DialogResult.Yes Then
            tlbBsForm_ToolBarbtnSaveNClose_Click()
        ElseIf dlgResult = DialogResult.No Then
            mblnDirty = clsData.Modified.Clean
        End If
        iClickTime = 0
    End Sub

    Private Sub tlbBsForm_ToolBarbtnDown_Click() Handles tlbBsForm.ToolBarbtnDown_Click

        With pclsMARAssetType
            ' With unsaved edits, a Yes first saves, reloads the grid and clears the fields, then
            ' moves. If the save fails, the record stays where it is. Any other answer moves at
            ' once.
            If gf_NavigateRecord(mblnDirty) = DialogResult.Yes Then
                If .gf_ValidateUserSecurities(True) Then
                    If .gf_Validate(mdiMain.ErrorProvider, txtMainCategoryCode, txtDescription, sFinCode) Then
                        If .gf_SaveRecord(sFinCode, txtMainCategoryCode, txtDescription, Me.Name) Then
                            .gf_IntializeForm(dgvSummary)
                            .gf_ClearFormVer2(Me)
                            sFinCode = ""
                            NavigateDown()
                        End If
                    End If
                End If
            Else
                NavigateDown()
            End If
        End With
    End Sub
    Private Sub tlbBsForm_ToolBarbtnUp_Click() Handles tlbBsForm.ToolBarbtnUp_Click

        With pclsMARAssetType
            ' Same flow as Down, but moving one row up.
            If gf_NavigateRecord(mblnDirty) = DialogResult.Yes Then
                If .gf_ValidateUserSecurities(True) Then
                    If .gf_Validate(mdiMain.ErrorProvider, txtMainCategoryCode, txtDescription, sFinCode) Then
                        If .gf_SaveRecord(sFinCode, txtMainCategoryCode, txtDescription, Me.Name) Then
                            .gf_IntializeForm(dgvSummary)
                            .gf_ClearFormVer2(Me)
                            sFinCode = ""
                            NavigateUp()
                        End If
                    End If
                End If
            Else
                NavigateUp()
            End If
        End With
    End Sub

    Private Sub NavigateUp()
        Try
            ' At row 0 nothing happens. iCurRow is decremented only after the retrieve succeeds,
            ' so an exception leaves the position unchanged.
            If iCurRow > 0 Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow - 1).Cells("Fin_AR_AssetType_Code").Value
                RetrieveFormData()
                mblnDirty = clsData.Modified.Clean
                iCurRow = iCurRow - 1
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub
    Private Sub NavigateDown()
        Try
            ' With 5 rows, iCurRow 4 is the last valid index and the move is skipped. From 3, row
            ' 4's key is loaded and iCurRow becomes 4.
            If iCurRow < dgvSummary.dgvData.Rows.Count - 1 Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow + 1).Cells("Fin_AR_AssetType_Code").Value
                RetrieveFormData()
                mblnDirty = clsData.Modified.Clean
                iCurRow = iCurRow + 1
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    Private Sub DataTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMainCategoryCode.TextChanged, txtDescription.TextChanged
        ' Any keystroke in either box marks the form Dirty and clears any validation errors still
        ' shown.
        mblnDirty = clsData.Modified.Dirty
        mdiMain.ErrorProvider.Clear()
    End Sub

    Private Sub dgvSummary_DoubleClick() Handles dgvSummary.DGV_Ext_CellDoubleClick
        ' An empty grid has no current row, so the handler leaves before reading CurrentRow.
        If dgvSummary.dgvData.RowCount <= 0 Then
            Exit Sub
        End If
        If dgvSummary.lblFilter.Text <> ".........." Then lFilter = dgvSummary.lblFilter.Text
        iCurRow = dgvSummary.dgvData.CurrentRow.Index
        sFinCode = dgvSummary.dgvData.CurrentRow.Cells("Fin_AR_AssetType_Code").Value
        RetrieveFormData()
        tabInfomation.SelectTab("tabpDetails")
        If dgvSummary.lblFilter.Text <> "" Then
            If dgvSummary.lblFilter.Text <> ".........." Then
                lFilter = dgvSummary.lblFilter.Text
            End If
        End If
        txtMainCategoryCode.Focus()
        ' Clean is set last because loading the record into the text boxes raises TextChanged.
        iDeleteDirty = 1
        mblnDirty = clsData.Modified.Clean
    End Sub

    Private Sub RetrieveFormData()
        pclsMARAssetType.gf_RetrieveRecord(sFinCode, txtMainCategoryCode, txtDescription)
    End Sub

    Private Sub TabInfomation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabInfomation.Click
        ' Index 0 is the summary tab. While edits are pending, the selection is forced back to
        ' details.
        If tabInfomation.SelectedIndex = 0 Then
            If mblnDirty = clsData.Modified.Dirty Then
                tabInfomation.SelectTab("tabpDetails")
                Exit Sub
            End If
            pclsMARAssetType.gf_ClearFormVer2(Me)
            pclsMARAssetType.gf_IntializeForm(dgvSummary)
            mdiMain.ErrorProvider.Clear()
            mblnDirty = clsData.Modified.Clean
            iDeleteDirty = 0

            ' Nothing is refiltered when no real filter text was captured.
            If lFilter = "" Or lFilter = ".........." Then Exit Sub


            dtTable = dgvSummary.dgvData.DataSource
            ' Skips the first and last columns. Each string column in turn gets a Like filter with
            ' quotes doubled, so a'b becomes Like '%a''b%'. The loop stops at the first column
            ' with a positive MaxLength whose filter matches any row. When none matches, the last
            ' filter assigned stays on the view.
            For ilCtr As Integer = 1 To dtTable.Columns.Count - 2
                If dtTable.Columns(ilCtr).DataType.Equals(GetType(System.String)) Then
                    dtTable.DefaultView.RowFilter = "" & dtTable.Columns(ilCtr).ColumnName & " Like '%" & lFilter.Replace("'", "''") & "%'"
                End If
                If dtTable.Columns(ilCtr).MaxLength > 0 Then
                    If dtTable.DefaultView.Count > 0 Then
                        dgvSummary.dgvData.DataSource = dtTable
                        Exit For
                    End If
                End If
            Next
        Else
            ' Showing the details tab resets the Dirty flag and records the current grid filter
            ' unless it is the placeholder.
            txtMainCategoryCode.Focus()
            mblnDirty = clsData.Modified.Clean
            If dgvSummary.lblFilter.Text = ".........." Then Exit Sub
            lFilter = dgvSummary.lblFilter.Text
        End If
    End Sub

    Private Sub tabpDetails_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabpDetails.Leave
        ' Returns at once while a close is in progress, because FormClosing is already handling
        ' the save prompt.
        If iClickTime = 1 Then Exit Sub
        Dim lCloseForm As DialogResult = gf_CloseForm(mblnDirty)
        If lCloseForm = DialogResult.Yes Then
            ' Yes saves and clears for a new record; Cancel keeps the edits; otherwise edits are
            ' dropped and the grid reloaded.
            tlbBsForm_ToolBarbtnSaveNNew_Click()
        ElseIf lCloseForm <> DialogResult.Cancel Then
            pclsMARAssetType.gf_ClearFormVer2(Me)
            pclsMARAssetType.gf_IntializeForm(dgvSummary)
            mblnDirty = clsData.Modified.Clean
        End If
    End Sub
End Class
