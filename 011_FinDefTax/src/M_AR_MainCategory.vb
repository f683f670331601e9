''' <summary>
''' Windows form for keeping main category records, with a summary grid tab and a details tab
''' holding a code, a description and a type lookup. Every save path runs the same chain through
''' pclsMARMainCategory: a user security check, then validation, then the save, and any failing step
''' stops the chain. mblnDirty tracks unsaved edits: text changes set it Dirty, and each load, clear
''' or save sets it Clean. sFinMainCategoryCode holds the key of the record in the details tab and
''' iCurRow its grid row, which the up and down buttons use. iClickTime suppresses the details-tab
''' leave prompt while the form is closing.
''' </summary>
Public Class M_AR_MainCategory
    Inherits bsForm
    ''' <summary>
    ''' Helper that does all reading, validating, saving and deleting for this form.
    ''' </summary>
    Dim pclsMARMainCategory As New clsMARMainCategory
    ''' <summary>
    ''' Key of the record shown in the details tab; it is set to an empty string after add, delete
    ''' and save-and-new.
    ''' </summary>
    Dim sFinMainCategoryCode As String
    Dim mblnDirty As clsData.Modified
    ''' <summary>
    ''' Set to 1 when a record is opened from the grid and to 0 on return to the summary tab; passed
    ''' to gf_DeleteInfo when deleting.
    ''' </summary>
    Dim iDeleteDirty As Integer
    ''' <summary>
    ''' Index in the summary grid of the record shown, moved one step by the up and down buttons.
    ''' </summary>
    Dim iCurRow As Integer
    ''' <summary>
    ''' 1 while a close is in progress, so tabpDetails_Leave does not prompt a second time.
    ''' </summary>
    Dim iClickTime As Integer
    Dim dsData As New DataGridView
    ''' <summary>
    ''' Last filter text taken from the summary grid label, reapplied when the summary tab is
    ''' reselected.
    ''' </summary>
    Dim lFilter As String
    Dim dtTable As DataTable

    Private Sub M_AR_MainCategory_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Raised before the prompt so that focus leaving the details tab during the close does not
        ' show the leave prompt.
        iClickTime = 1
        ' Yes runs the save chain and cancels the close if any step fails; Cancel keeps the form
        ' open; any other answer lets the form close and the edits are lost.
        Select Case clsData.gf_CloseForm2(Me, mblnDirty)
            Case DialogResult.Yes
                With pclsMARMainCategory
                    If .gf_ValidateUserSecurities(True) Then
                        If .gf_Validate(mdiMain.ErrorProvider, txtMainCategoryCode, txtDescription, cboType, sFinMainCategoryCode) Then
                            If .gf_SaveRecord(sFinMainCategoryCode, txtMainCategoryCode, txtDescription, cboType, Me.Name) Then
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
    Private Sub M_AR_MainCategory_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Sets field lengths and fills the grid and the type lookup.
        With pclsMARMainCategory
            .gf_SetMaxlengthVer2(Me, "M_AR_MainCategory", Nothing)
            .gf_IntializeForm(dgvSummary, cboType)
        End With
        ' Clean is set after loading so that text put into the controls during load does not count
        ' as an edit.
        mblnDirty = clsData.Modified.Clean
    End Sub
    Private Sub M_AR_MainCategory_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim blnOK As Boolean
        ' Closes the form at once when the user's group may not view "MultiSetup" forms.
        blnOK = clsData.gf_ValidateAllowViewForm("MultiSetup", clsData.UserGroupId, False)
        If blnOK = False Then
            Me.Close()
        End If
    End Sub

#Region "Lookup Table Event Handle"
    Private Sub cboType_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboType.DataCompleteBinding
        ' The lookup shows only the description; the code column stays hidden but still bound.
        With cboType.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_AssetType_Code").Visible = False
            .Columns("Description").HeaderText = "Description"
            .Columns("Description").Width = 150
        End With
    End Sub
#End Region

    Private Sub dgvSummary_labelAdd_Click() Handles dgvSummary.labelAdd_Click
        ' The key is emptied before clearing, so the next save is passed an empty key rather than
        ' the previous record's.
        sFinMainCategoryCode = ""
        pclsMARMainCategory.gf_ClearFormVer2(Me)
        tabInfomation.SelectTab("tabpDetails")
        txtMainCategoryCode.Focus()
        mblnDirty = clsData.Modified.Clean
    End Sub
    Private Sub tlbBsForm_ToolBarbtnDelete_Click() Handles tlbBsForm.ToolBarbtnDelete_Click
        With pclsMARMainCategory
            ' Delete checks security with False instead of True, then validates only the key and
            ' asks for confirmation. After deleting it reloads the grid and clears the form, then
            ' returns to the summary tab.
            If .gf_ValidateUserSecurities(False) Then
                If .gf_Validate(sFinMainCategoryCode) Then
                    If clsData.gf_DeleteInfo(iDeleteDirty, False) = DialogResult.Yes Then
                        .gf_DeleteRecord(sFinMainCategoryCode, Me.Name)
                        .gf_IntializeForm(dgvSummary, cboType)
                        .gf_ClearFormVer2(Me)
                        sFinMainCategoryCode = ""
                        mblnDirty = clsData.Modified.Clean
                        Me.tabInfomation.SelectTab("tabpSummary")
                    End If
                End If
            End If
        End With
    End Sub
    Private Sub tlbBsForm_ToolBarbtnSaveNClose_Click() Handles tlbBsForm.ToolBarbtnSaveNClose_Click
        With pclsMARMainCategory
            If .gf_ValidateUserSecurities(True) Then
                If .gf_Validate(mdiMain.ErrorProvider, txtMainCategoryCode, txtDescription, cboType, sFinMainCategoryCode) Then
                    If .gf_SaveRecord(sFinMainCategoryCode, txtMainCategoryCode, txtDescription, cboType, Me.Name) Then
                        ' Set Clean before Close so the closing handler finds no unsaved edits and
                        ' does not prompt again.
                        mblnDirty = clsData.Modified.Clean
                        Me.Close()
                    End If
                End If
            End If
        End With

    End Sub
    Private Sub tlbBsForm_ToolBarbtnSaveNNew_Click() Handles tlbBsForm.ToolBarbtnSaveNNew_Click
        With pclsMARMainCategory
            If .gf_ValidateUserSecurities(True) Then
                If .gf_Validate(mdiMain.ErrorProvider, txtMainCategoryCode, txtDescription, cboType, sFinMainCategoryCode) Then
                    If .gf_SaveRecord(sFinMainCategoryCode, txtMainCategoryCode, txtDescription, cboType, Me.Name) Then
                        ' After a save the form is cleared and the grid reloaded so the new row
                        ' shows, and the details tab stays open for the next entry.
                        .gf_ClearFormVer2(Me)
                        .gf_IntializeForm(dgvSummary, cboType)
                        sFinMainCategoryCode = ""
                        txtMainCategoryCode.Focus()
                        mblnDirty = clsData.Modified.Clean
                    End If
                End If
            End If
        End With

    End Sub
    Private Sub tlbBsForm_ToolBarbtnClose_Click() Handles tlbBsForm.ToolBarbtnClose_Click
        Dim iAnswer As Integer

        ' Held at 1 during the prompt so the tab leave handler stays quiet; reset to 0 at the end
        ' whatever the answer.
        iClickTime = 1
        iAnswer = clsData.gf_CloseForm(Me, mblnDirty)
        If iAnswer = DialogResult.Yes Then
            ' Yes goes through Save and Close, which closes the form only if the save succeeds.
            tlbBsForm_ToolBarbtnSaveNClose_Click()
        End If
        ' Clean when the edits are dropped, so a later closing prompt does not ask about the same edits.
        If iAnswer = DialogResult.No Then
            mblnDirty = clsData.Modified.Clean
        End If
        iClickTime = 0
    End Sub
    Private Sub tlbBsForm_ToolBarbtnDown_Click() Handles tlbBsForm.ToolBarbtnDown_Click
        With pclsMARMainCategory
            ' With a Yes answer the record is saved first, and the move happens only if the save
            ' succeeds. Any other answer moves at once and drops the edits.
            If clsData.gf_NavigateRecord(mblnDirty) = DialogResult.Yes Then
                If .gf_ValidateUserSecurities(True) Then
                    If .gf_Validate(mdiMain.ErrorProvider, txtMainCategoryCode, txtDescription, cboType, sFinMainCategoryCode) Then
                        If .gf_SaveRecord(sFinMainCategoryCode, txtMainCategoryCode, txtDescription, cboType, Me.Name) Then
                            ' iCurRow is not changed by the reload, so the move still starts from
                            ' the saved record's old row index.
                            .gf_IntializeForm(dgvSummary, cboType)
                            .gf_ClearFormVer2(Me)
                            sFinMainCategoryCode = ""
                            Me.NavigateDown()
                        End If
                    End If
                End If
            Else
                Me.NavigateDown()
            End If

        End With

    End Sub
    Private Sub tlbBsForm_ToolBarbtnUp_Click() Handles tlbBsForm.ToolBarbtnUp_Click
        With pclsMARMainCategory
            If clsData.gf_NavigateRecord(mblnDirty) = DialogResult.Yes Then
                If .gf_ValidateUserSecurities(True) Then
                    If .gf_Validate(mdiMain.ErrorProvider, txtMainCategoryCode, txtDescription, cboType, sFinMainCategoryCode) Then
                        If .gf_SaveRecord(sFinMainCategoryCode, txtMainCategoryCode, txtDescription, cboType, Me.Name) Then
                            .gf_IntializeForm(dgvSummary, cboType)
                            .gf_ClearFormVer2(Me)
                            sFinMainCategoryCode = ""
                            Me.NavigateUp()
                        End If
                    End If
                End If
            Else
                Me.NavigateUp()
            End If
        End With

    End Sub
    Private Sub NavigateUp()
        ' Kept so the key can be restored if loading the previous row throws.
        Dim sPrevCode As String = sFinMainCategoryCode
        Try
            ' At row 0 nothing happens. For example, with iCurRow 3 the record in row 2 is loaded
            ' and iCurRow becomes 2.
            If iCurRow > 0 Then
                sFinMainCategoryCode = dgvSummary.dgvData.Rows(iCurRow - 1).Cells("Fin_AR_MainCategory_Code").Value
                Me.RetrieveFormData()
                mblnDirty = clsData.Modified.Clean
                ' The index changes only after the load succeeds, so on an exception iCurRow still
                ' names the row that was shown.
                iCurRow = iCurRow - 1
            End If
        Catch Exp As Exception
            sFinMainCategoryCode = sPrevCode
            gclsError.gf_ErrorHandler(Exp, True)
        End Try
    End Sub

    Private Sub NavigateDown()
        Dim sPrevCode As String = sFinMainCategoryCode

        Try
            ' Stops at the last row: with 5 rows, iCurRow 4 is not moved, while iCurRow 3 loads
            ' row 4.
            If iCurRow < dgvSummary.dgvData.Rows.Count - 1 Then
                sFinMainCategoryCode = dgvSummary.dgvData.Rows(iCurRow + 1).Cells("Fin_AR_MainCategory_Code").Value
                Me.RetrieveFormData()
                mblnDirty = clsData.Modified.Clean
                iCurRow = iCurRow + 1
            End If
        Catch Exp As Exception
            sFinMainCategoryCode = sPrevCode
            gclsError.gf_ErrorHandler(Exp, True)
        End Try
    End Sub
    Private Sub DataTextChanged(ByVal sender As System.Object, _
                         ByVal e As System.EventArgs) _
                         Handles txtMainCategoryCode.TextChanged, _
                                  txtDescription.TextChanged, _
                                  cboType.TextChanged
        ' The code, description and type mark the record dirty. Editing clears earlier validation marks.
        mblnDirty = clsData.Modified.Dirty
        mdiMain.ErrorProvider.Clear()
    End Sub
    Private Sub dgvSummary_DoubleClick() Handles dgvSummary.DGV_Ext_CellDoubleClick

        ' Double-clicking an empty grid does nothing.
        If dgvSummary.dgvData.RowCount <= 0 Then
            Exit Sub
        End If
        lFilter = dgvSummary.lblFilter.Text
        ' Row index and key are taken from the current row before loading, so later up and down
        ' moves start from it.
        iCurRow = dgvSummary.dgvData.CurrentRow.Index
        sFinMainCategoryCode = dgvSummary.dgvData.CurrentRow.Cells("Fin_AR_MainCategory_Code").Value
        RetrieveFormData()
        tabInfomation.SelectTab("tabpDetails")
        If dgvSummary.lblFilter.Text <> "" Then
            If dgvSummary.lblFilter.Text <> ".........." Then
                lFilter = dgvSummary.lblFilter.Text
            End If
        End If

        txtMainCategoryCode.Focus()
        ' Marks that a grid record is loaded, for the delete confirmation.
        iDeleteDirty = 1
        ' Set last, after the load has filled the controls and fired their TextChanged events.
        mblnDirty = clsData.Modified.Clean
    End Sub
    Private Sub RetrieveFormData()
        With pclsMARMainCategory
            ' Fills the code, description and type controls from the record with this key.
            .gf_RetrieveRecord(sFinMainCategoryCode, txtMainCategoryCode, txtDescription, cboType)
        End With
    End Sub
    Private Sub TabInfomation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabInfomation.Click

        Dim iCounter As Integer
        ' Index 0 is the summary tab. While edits are unsaved the user is sent back to the details
        ' tab and nothing is reset.
        If tabInfomation.SelectedIndex = 0 Then
            If mblnDirty = clsData.Modified.Dirty Then
                tabInfomation.SelectTab("tabpDetails")
                Exit Sub
            End If

            pclsMARMainCategory.gf_ClearFormVer2(Me)
            pclsMARMainCategory.gf_IntializeForm(dgvSummary, cboType)
            mdiMain.ErrorProvider.Clear()
            mblnDirty = clsData.Modified.Clean
            iDeleteDirty = 0
            ' An empty filter or the dotted placeholder means no filter is reapplied.
            If lFilter = "" Or lFilter = ".........." Then
                Exit Sub
            End If
            dtTable = CType(dgvSummary.dgvData.DataSource, DataTable)

            ' Only columns 1 to Count-2 are tried, so the first and last columns are never
            ' filtered; with 4 columns only columns 1 and 2 are checked. RowFilter is replaced on
            ' each string column, so only one column filters at a time, and the loop stops at the
            ' first column with a set MaxLength whose filtered view has rows.
            For iCounter = 1 To dtTable.Columns.Count - 2
                If dtTable.Columns(iCounter).DataType.Equals(GetType(System.String)) Then
                    ' Single quotes are doubled so a filter containing an apostrophe still forms a
                    ' valid Like expression.
                    dtTable.DefaultView.RowFilter = "" & dtTable.Columns(iCounter).ColumnName & " Like '%" & lFilter.Replace("'", "''") & "%'"
                End If
                If dtTable.Columns(iCounter).MaxLength > 0 Then
                    If dtTable.DefaultView.Count > 0 Then
                        dgvSummary.dgvData.DataSource = dtTable
                        Exit For
                    End If
                End If
            Next
        Else

            ' On the details tab the filter label is saved for later unless it shows the
            ' placeholder.
            txtMainCategoryCode.Focus()
            mblnDirty = clsData.Modified.Clean
            If dgvSummary.lblFilter.Text = ".........." Then
                Exit Sub
            End If
            lFilter = dgvSummary.lblFilter.Text
        End If

    End Sub
    Private Sub tabpDetails_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabpDetails.Leave

        ' Skipped during a close, because the closing code has already asked about the edits.
        If iClickTime = 1 Then
            Exit Sub
        End If
        ' Yes saves through the Save and New path; Cancel keeps the edits; otherwise the edits are
        ' dropped and the grid is reloaded.
        Dim lCloseForm As DialogResult = clsData.gf_CloseForm(mblnDirty)
        If lCloseForm = DialogResult.Yes Then
            tlbBsForm_ToolBarbtnSaveNNew_Click()
        ElseIf lCloseForm <> DialogResult.Cancel Then
            pclsMARMainCategory.gf_ClearFormVer2(Me)
            pclsMARMainCategory.gf_IntializeForm(dgvSummary, cboType)
            mblnDirty = clsData.Modified.Clean
        End If
    End Sub

End Class
