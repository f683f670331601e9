''' <summary>
''' Maintains the AR sub-category master records through a form with a summary grid tab and a detail
''' tab, handing all validation, security checks, loading, saving and deleting to
''' pclsMARSubCategory. Double-clicking a grid row records its key in sFinSubCategoryCode and its
''' index in iCurRow, then loads the detail fields. The Save, Up/Down, Close and tab-leave paths all
''' run the same sequence of security check, field validation, save, and then reset or move.
''' mblnDirty is set Dirty by every edit to the three input controls and set Clean after each load,
''' save or reset, and every prompt reads it. iClickTime is 1 while a close is being decided, which
''' stops the detail tab's Leave handler from prompting a second time.
''' </summary>
Public Class M_AR_SubCategory

    Dim pclsMARSubCategory As clsMARSubCategory = New clsMARSubCategory()                'Class handling master table initialization and relevant functionalities

    Dim sFinSubCategoryCode As String                                               'Primary key of the master table
    Dim mblnDirty As clsData.Modified                                               'Control unsaved modified data on current form
    ''' <summary>
    ''' 1 after a row is opened by double-click, 0 after the form is reset from the summary tab or
    ''' on leaving the detail tab; its value is passed to the delete confirmation.
    ''' </summary>
    Private iDeleteDirty As Integer

    ''' <summary>
    ''' Grid row index of the record on the detail tab; NavigateUp and NavigateDown step from it by
    ''' one row.
    ''' </summary>
    Dim iCurRow As Integer
    ''' <summary>
    ''' Set to 1 during close handling so that tabpDetails_Leave returns at once, and set back to 0
    ''' whenever the close is cancelled so that later tab changes prompt again.
    ''' </summary>
    Dim iClickTime As Integer
    Dim dsData As DataGridView = New DataGridView
    ''' <summary>
    ''' Filter text taken from the summary grid's filter label; TabInfomation_Click treats "" and
    ''' ".........." as no filter.
    ''' </summary>
    Dim lFilter As String
    Dim dtTable As DataTable

    '-------------------------------------------------------------------------------------------------------------------
    ' Procedure : M_AR_SubCategory_FormClosing
    ' Date      : 09-Oct-2010
    ' Purpose   : Verify the form whether held any unsaved modified data before exit
    '-------------------------------------------------------------------------------------------------------------------
    Private Sub M_AR_SubCategory_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        iClickTime = 1
        ' Yes must save successfully before the form may close; a failed security check,
        ' validation or save cancels the close. No closes without saving.
        Select Case clsData.gf_CloseForm2(Me, mblnDirty)
            Case DialogResult.Yes '"Save"
                With pclsMARSubCategory
                    If .gf_ValidateUserSecurities(True) = False Then
                        ' Resetting to 0 here matters because the form stays open, and
                        ' tabpDetails_Leave would otherwise keep skipping its prompt.
                        iClickTime = 0
                        e.Cancel = True
                        Exit Sub
                    End If

                    ' Validation uses the key as well as the three controls, so it can tell a new
                    ' record (empty key) from an edit of an existing one.
                    If .gf_Validate(mdiMain.ErrorProvider, Me.txtSubCategoryCode, _
                                                           Me.txtDescription, _
                                                           Me.cboMainCategory, sFinSubCategoryCode) = True Then
                        If .gf_SaveRecord(sFinSubCategoryCode, _
                                          Me.txtSubCategoryCode, _
                                          Me.txtDescription, _
                                          Me.cboMainCategory, Me.Name) = True Then
                            mblnDirty = clsData.Modified.Clean
                        Else
                            iClickTime = 0
                            e.Cancel = True
                        End If
                    Else
                        iClickTime = 0
                        e.Cancel = True
                    End If
                End With
            Case DialogResult.No '"No Save"
                'do nothing
            Case DialogResult.Cancel '"Cancel"
                iClickTime = 0
                e.Cancel = True
        End Select
    End Sub

    '-------------------------------------------------------------------------------------------------------------------
    ' Procedure : M_AR_SubCategory_Load
    ' Date      : 09-Oct-2010
    ' Purpose   : Populate the master table data and related information onto the form
    '-------------------------------------------------------------------------------------------------------------------
    Private Sub M_AR_SubCategory_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        With pclsMARSubCategory
            ' The form and its name are passed to the helper before the grid and lookup are
            ' filled.
            .gf_SetMaxlengthVer2(Me, "M_AR_SubCategory", Nothing)
            .gf_IntializeForm(dgvSummary, cboMainCategory)
        End With

        ' Marked Clean last, because filling the controls can raise TextChanged, which
        ' DataTextChanged would record as a user edit.
        mblnDirty = clsData.Modified.Clean
    End Sub

    '-------------------------------------------------------------------------------------------------------------------
    ' Procedure : M_AR_SubCategory_Shown
    ' Date      : 09-Oct-2010
    ' Purpose   : Close the form directly is no view authority
    '-------------------------------------------------------------------------------------------------------------------
    Private Sub M_AR_SubCategory_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Runs on Shown rather than Load so that the form exists before Close is called when the
        ' group lacks view rights for "MultiSetup".
        If clsData.gf_ValidateAllowViewForm("MultiSetup", clsData.UserGroupId, False) = False Then
            Me.Close()      'If no view authority, the form will unload automatically
        End If
    End Sub

    Private Sub cboMainCategory_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboMainCategory.DataCompleteBinding
        ' Each column named below must be present in the lookup result; a missing name gives
        ' Nothing from the Columns indexer and the property set then throws.
        With cboMainCategory.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_MainCategory_Code").Visible = False    'Inherit from the lookup (but unused)
            .Columns("RowNo").Visible = False                       'Inherit from the lookup (but unused)

            .Columns("Code").HeaderText = "Main Category Code"       'Reconfig the relevant field names
            .Columns("Code").Width = 140
            .Columns("Description").HeaderText = "Main Category"
            .Columns("Description").Width = 150

        End With
    End Sub
#Region "Summary Design"

    '-------------------------------------------------------------------------------------------------------------------
    ' Procedure : dgvSummary_labelAdd_Click
    ' Date      : 09-Oct-2010
    ' Purpose   : Constructs to directly go to Detail Information tab,if the user press Add New link label
    '------------------------------------------------------------------------------------------------------------------- 
    Private Sub dgvSummary_labelAdd_Click() Handles dgvSummary.labelAdd_Click
        ' An empty key marks the detail tab as a new record, so a later save goes down the insert
        ' path rather than the update path.
        sFinSubCategoryCode = ""
        pclsMARSubCategory.gf_ClearFormVer2(Me)

        tabInfomation.SelectTab("tabpDetails")      'Direct to Form tab
        txtSubCategoryCode.Focus()
        ' Clean is set after clearing and focusing so that the TextChanged events raised by
        ' gf_ClearFormVer2 do not count as user edits.
        mblnDirty = clsData.Modified.Clean
    End Sub

    '-------------------------------------------------------------------------------------------------------------------
    ' Procedure : dgvSummary_DoubleClick
    ' Date      : 09-Oct-2010
    ' Purpose   : go to the select item and switch the tab to the above infomation tab
    '------------------------------------------------------------------------------------------------------------------- 
    Private Sub dgvSummary_DoubleClick() Handles dgvSummary.DGV_Ext_CellDoubleClick
        ' An empty grid has no CurrentRow, so the handler returns before anything reads it.
        If dgvSummary.dgvData.RowCount <= 0 Then Exit Sub

        lFilter = dgvSummary.lblFilter.Text
        iCurRow = dgvSummary.dgvData.CurrentRow.Index
        ' The hidden key column is read from the current row, so iCurRow and sFinSubCategoryCode
        ' always refer to the same row when navigation starts.
        sFinSubCategoryCode = dgvSummary.dgvData.CurrentRow.Cells("Fin_AR_SubCategory_Code").Value

        RetrieveFormData()
        tabInfomation.SelectTab("tabpDetails")  'Direct to Form tab

        If Not dgvSummary.lblFilter.Text = "" Then
            If Not dgvSummary.lblFilter.Text = ".........." Then
                lFilter = dgvSummary.lblFilter.Text
            End If
        End If

        txtSubCategoryCode.Focus()
        iDeleteDirty = 1
        ' RetrieveFormData fills the controls and raises TextChanged, so Clean has to be set after
        ' it.
        mblnDirty = clsData.Modified.Clean
    End Sub

    Private Sub tlbBsForm_ToolBarbtnDelete_Click() Handles tlbBsForm.ToolBarbtnDelete_Click

        With pclsMARSubCategory
            If .gf_ValidateUserSecurities(False) = False Then Exit Sub
            ' Deletion runs only after the security check passes and the user confirms; the key
            ' must then pass the key-only validation overload.
            If clsData.gf_DeleteTrans(iDeleteDirty) = DialogResult.Yes Then
                If .gf_Validate(sFinSubCategoryCode) Then
                    If .gf_DeleteRecord(sFinSubCategoryCode, Me.Name) Then

                        .gf_ClearFormVer2(Me)
                        ' After a delete, the grid is reloaded and the key is cleared so that the
                        ' detail tab cannot refer to the removed row.
                        .gf_IntializeForm(dgvSummary, cboMainCategory)
                        sFinSubCategoryCode = ""

                        mblnDirty = clsData.Modified.Clean
                        tabInfomation.SelectTab("tabpSummary")
                    End If
                End If
            End If
        End With

    End Sub

#Region "Save"
    '-------------------------------------------------------------------------------------------------------------------
    ' Procedure : tlbBsForm_ToolBarbtnSaveNClose_Click
    ' Date      : 09-Oct-2010
    ' Purpose   : If click on "Save and Close" button, save modified data and close form
    '-------------------------------------------------------------------------------------------------------------------
    Private Sub tlbBsForm_ToolBarbtnSaveNClose_Click() Handles tlbBsForm.ToolBarbtnSaveNClose_Click
        With pclsMARSubCategory
            'Validate user permission on the firm
            If .gf_ValidateUserSecurities(True) = False Then Exit Sub

            If .gf_Validate(mdiMain.ErrorProvider, Me.txtSubCategoryCode, _
                                                       Me.txtDescription, _
                                                       Me.cboMainCategory, sFinSubCategoryCode) = True Then
                If .gf_SaveRecord(sFinSubCategoryCode, _
                               Me.txtSubCategoryCode, _
                               Me.txtDescription, _
                               Me.cboMainCategory, Me.Name) = True Then
                    mblnDirty = clsData.Modified.Clean
                    ' Close is reached only after a successful save has set the form Clean, so the
                    ' FormClosing prompt sees no unsaved data.
                    Me.Close()
                End If
            End If
        End With
    End Sub

    Private Sub tlbBsForm_ToolBarbtnSaveNNew_Click() Handles tlbBsForm.ToolBarbtnSaveNNew_Click
        With pclsMARSubCategory
            'Validate user permission on the firm
            If .gf_ValidateUserSecurities(True) = False Then Exit Sub

            If .gf_Validate(mdiMain.ErrorProvider, Me.txtSubCategoryCode, _
                                                       Me.txtDescription, _
                                                       Me.cboMainCategory, sFinSubCategoryCode) = True Then
                If .gf_SaveRecord(sFinSubCategoryCode, _
                                  Me.txtSubCategoryCode, _
                                  Me.txtDescription, _
                                  Me.cboMainCategory, Me.Name) = True Then
                    ' After a successful save, the form is cleared, the grid is refreshed with the
                    ' saved row, and the key is emptied so that the next entry starts as a new
                    ' record.
                    .gf_ClearFormVer2(Me)
                    .gf_IntializeForm(dgvSummary, cboMainCategory)
                    sFinSubCategoryCode = ""
                    txtSubCategoryCode.Focus()
                    mblnDirty = clsData.Modified.Clean
                End If
            End If
        End With
    End Sub
#End Region
    Private Sub tlbBsForm_ToolBarbtnClose_Click() Handles tlbBsForm.ToolBarbtnClose_Click
        iClickTime = 1
        ' Yes runs the Save and Close path. The form is marked clean afterwards only when the
        ' answer is No.
        Dim drResult As DialogResult = clsData.gf_CloseForm(Me, mblnDirty)
        ' A failed save on Yes leaves the form Dirty and open. Cancel changes nothing. iClickTime
        ' goes back to 0 in every case because closing now depends on FormClosing.
        If drResult = DialogResult.Yes Then
            tlbBsForm_ToolBarbtnSaveNClose_Click()
        ElseIf drResult = DialogResult.No Then
            mblnDirty = clsData.Modified.Clean
        End If
        iClickTime = 0
    End Sub

    Private Sub tlbBsForm_ToolBarbtnDown_Click() Handles tlbBsForm.ToolBarbtnDown_Click
        With pclsMARSubCategory
            ' If the user chooses to save before moving, a failed security check, validation or
            ' save leaves the form on the current record. Any other answer moves without saving.
            If clsData.gf_NavigateRecord(mblnDirty) = DialogResult.Yes Then
                'Validate user permission on the firm
                If .gf_ValidateUserSecurities(True) = False Then Exit Sub

                If .gf_Validate(mdiMain.ErrorProvider, Me.txtSubCategoryCode, _
                                                           Me.txtDescription, _
                                                           Me.cboMainCategory, sFinSubCategoryCode) = True Then

                    If .gf_SaveRecord(sFinSubCategoryCode, _
                                      Me.txtSubCategoryCode, _
                                      Me.txtDescription, _
                                      Me.cboMainCategory, Me.Name) = True Then
                        .gf_ClearFormVer2(Me)
                        .gf_IntializeForm(dgvSummary, cboMainCategory)
                        sFinSubCategoryCode = ""
                        ' The move uses the existing iCurRow against the reloaded grid, so it
                        ' lands on the row next to the old index in the refreshed list.
                        NavigateDown()
                    End If
                End If
            Else
                NavigateDown()
            End If
        End With
    End Sub

    Private Sub tlbBsForm_ToolBarbtnUp_Click() Handles tlbBsForm.ToolBarbtnUp_Click
        With pclsMARSubCategory
            ' Mirrors the Down handler. Yes saves first and moves only on success; any other
            ' answer moves straight away.
            If clsData.gf_NavigateRecord(mblnDirty) = DialogResult.Yes Then
                'Validate user permission on the firm
                If .gf_ValidateUserSecurities(True) = False Then Exit Sub

                If .gf_Validate(mdiMain.ErrorProvider, Me.txtSubCategoryCode, _
                                                           Me.txtDescription, _
                                                           Me.cboMainCategory, sFinSubCategoryCode) = True Then

                    If .gf_SaveRecord(sFinSubCategoryCode, _
                                      Me.txtSubCategoryCode, _
                                      Me.txtDescription, _
                                      Me.cboMainCategory, Me.Name) = True Then
                        .gf_ClearFormVer2(Me)
                        .gf_IntializeForm(dgvSummary, cboMainCategory)
                        sFinSubCategoryCode = ""
                        NavigateUp()
                    End If
                End If

            Else
                NavigateUp()
            End If
        End With

    End Sub

    '-------------------------------------------------------------------------------------------------------------------
    ' Procedure : NavigateUp
    ' Purpose   : Find the previous row to the current selected row
    '-------------------------------------------------------------------------------------------------------------------
    Private Sub NavigateUp()
        ' The old key is kept so that a failure while reading or loading the previous row leaves
        ' sFinSubCategoryCode unchanged.
        Dim sPrevCode As String = sFinSubCategoryCode
        Try
            ' At row 0 nothing happens. For example, with iCurRow = 3 the key comes from row 2,
            ' that row is loaded, and iCurRow becomes 2 only after the load succeeds.
            If iCurRow > 0 Then
                sFinSubCategoryCode = dgvSummary.dgvData.Rows(iCurRow - 1).Cells("Fin_AR_SubCategory_Code").Value
                RetrieveFormData()
                mblnDirty = clsData.Modified.Clean
                iCurRow = iCurRow - 1
            End If
        Catch ex As Exception
            sFinSubCategoryCode = sPrevCode
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    '-------------------------------------------------------------------------------------------------------------------
    ' Procedure : NavigateDown
    ' Purpose   : Find the next row to the current selected row
    '------------------------------------------------------------------------------------------------------------------- 
    Private Sub NavigateDown()
        Dim sPrevCode As String = sFinSubCategoryCode
        Try
            ' The last row is Rows.Count - 1. With 5 rows and iCurRow = 4, the test 4 < 4 is false
            ' and nothing moves; with iCurRow = 2, row 3 is loaded.
            If iCurRow < dgvSummary.dgvData.Rows.Count - 1 Then
                sFinSubCategoryCode = dgvSummary.dgvData.Rows(iCurRow + 1).Cells("Fin_AR_SubCategory_Code").Value

                RetrieveFormData()
                mblnDirty = clsData.Modified.Clean
                ' The index is advanced only after RetrieveFormData succeeds, so an exception
                ' leaves iCurRow pointing at the row still shown.
                iCurRow = iCurRow + 1
            End If
        Catch ex As Exception
            sFinSubCategoryCode = sPrevCode
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    '-------------------------------------------------------------------------------------------------------------------
    ' Procedure : DataTextChanged
    ' Date      : 09-Oct-2010
    ' Purpose   : Control the unsaved status
    '------------------------------------------------------------------------------------------------------------------- 
    Private Sub DataTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
                        txtSubCategoryCode.TextChanged, _
                        txtDescription.TextChanged, _
                        cboMainCategory.TextChanged

        ' Any text change in the three inputs marks the form Dirty, including changes made by
        ' code. This is why the load, clear and retrieve paths reset to Clean afterwards. Old
        ' validation markers are cleared on each change.
        mblnDirty = clsData.Modified.Dirty
        mdiMain.ErrorProvider.Clear()
    End Sub

    '-------------------------------------------------------------------------------------------------------------------
    ' Procedure : RetrieveFormData
    ' Purpose   : retrieve data and show on form
    '-------------------------------------------------------------------------------------------------------------------
    Private Sub RetrieveFormData()
        ' Loads the record for the current sFinSubCategoryCode into the three controls. Callers
        ' must set the key first and mark the form Clean afterwards.
        pclsMARSubCategory.gf_RetrieveRecord(sFinSubCategoryCode, Me.txtSubCategoryCode, _
                                                   Me.txtDescription, _
                                                   Me.cboMainCategory)
    End Sub

#End Region
    '-------------------------------------------------------------------------------------------------------------------
    ' Procedure : TabInfomation_Click
    ' Purpose   : Works like clicking the Add New button; resets the form when the summary tab is selected
    '-------------------------------------------------------------------------------------------------------------------
    Private Sub TabInfomation_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tabInfomation.Click
        ' Index 0 is the summary tab. With unsaved edits, the user is sent back to the details tab
        ' instead of losing the changes.
        If tabInfomation.SelectedIndex = 0 Then
            If mblnDirty = clsData.Modified.Dirty Then
                tabInfomation.SelectTab("tabpDetails")
                Exit Sub
            End If
            With pclsMARSubCategory
                .gf_ClearFormVer2(Me)                                       'Reset the value of form object
                .gf_IntializeForm(dgvSummary, cboMainCategory)    'Populate the master table data and related infomation onto the datagridview, if required
            End With
            mdiMain.ErrorProvider.Clear()
            mblnDirty = clsData.Modified.Clean
            ' Resets the delete flag so that a later delete does not treat the cleared form as an
            ' opened row.
            iDeleteDirty = 0

            sFinSubCategoryCode = ""
            ' With no stored filter, the freshly loaded grid is left unfiltered.
            If lFilter = "" Or lFilter = ".........." Then
                Exit Sub
            End If
            dtTable = dgvSummary.dgvData.DataSource
            ' The loop skips the first and last columns; for example, with 5 columns it tries
            ' columns 1 to 3. Each string column overwrites RowFilter, and the loop stops at the
            ' first column with MaxLength > 0 whose filter leaves rows, then rebinds the grid to
            ' that view.
            For i As Integer = 1 To dtTable.Columns.Count - 2
                If dtTable.Columns(i).DataType.Equals(GetType(String)) Then
                    ' Single quotes are doubled for the DataView expression syntax, so a filter of
                    ' O'Neil becomes Like '%O''Neil%'.
                    dtTable.DefaultView.RowFilter = "" & dtTable.Columns(i).ColumnName & " Like '%" & Replace(lFilter, "'", "''") & "%'"
                End If
                If dtTable.Columns(i).MaxLength > 0 Then
                    If dtTable.DefaultView.Count > 0 Then
                        dgvSummary.dgvData.DataSource = dtTable
                        Exit For
                    End If
                End If
            Next
        Else
            txtSubCategoryCode.Focus()
            ' Moving to the details tab by click marks the form Clean, and the current filter
            ' label is stored for the next return to the summary tab, unless it shows the
            ' ".........." placeholder.
            mblnDirty = clsData.Modified.Clean

            If dgvSummary.lblFilter.Text = ".........." Then
                Exit Sub
            End If
            lFilter = dgvSummary.lblFilter.Text
        End If

    End Sub

    '-------------------------------------------------------------------------------------------------------------------
    ' Procedure : tabpDetails_Leave
    ' Purpose   : Save or clear the unsaved data when leaving the detail tab
    '-------------------------------------------------------------------------------------------------------------------
    Private Sub tabpDetails_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles tabpDetails.Leave
        ' Skipped while a close is being decided, so the user is not prompted twice.
        If iClickTime = 1 Then Exit Sub
        ' The prompt runs only if focus actually moves to the tab control; when focus goes
        ' elsewhere, the handler does nothing.
        tabInfomation.Focus()
        If tabInfomation.Focused = True Then
            ' Yes saves and resets for a new entry. Cancel keeps the edits. Any other answer
            ' discards them and reloads the list.
            Dim lCloseForm As DialogResult = clsData.gf_CloseForm(mblnDirty)
            If lCloseForm = DialogResult.Yes Then
                ' Takes the Save and New path: on success the form is cleared for a new entry; on
                ' failure the edits stay.
                Call tlbBsForm_ToolBarbtnSaveNNew_Click()
            ElseIf lCloseForm <> DialogResult.Cancel Then
                With pclsMARSubCategory
                    .gf_ClearFormVer2(Me)
                    .gf_IntializeForm(dgvSummary, cboMainCategory)
                End With
                ' Discarding resets the delete flag and the dirty state together, so neither later
                ' deletes nor later prompts refer to the abandoned record.
                iDeleteDirty = 0
                mblnDirty = clsData.Modified.Clean
            End If
        End If
    End Sub
End Class
