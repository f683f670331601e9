''' <summary>
''' A Windows form for keeping records, each identified by the code held in sFinCode. It has a
''' summary grid tab and a details tab. The pclsMARCAItem helper validates, saves, retrieves and
''' deletes records and initialises controls. The lookups cascade from asset type to main category
''' to sub category to asset item, filled through pclsMARAssetRegister and pclsMARCAItem, unless
''' chkFilterOption is checked, in which case the asset item is picked directly. Edit events set
''' mblnDirty to Dirty and successful saves or resets set it Clean; closing, navigation and tab
''' switching consult it before discarding anything. iCurRow pairs the loaded record with its grid
''' row for up/down navigation.
''' </summary>
Public Class M_AR_CAItem
    ''' <summary>
    ''' Helper behind every validate, save, retrieve, delete and initialise call in this form, and
    ''' the asset item lookup fill.
    ''' </summary>
    Private pclsMARCAItem As New clsMARCAItem
    ''' <summary>
    ''' Used here only to fill the main category and sub category lookups from their parent
    ''' selection.
    ''' </summary>
    Private pclsMARAssetRegister As New clsMARAssetRegister
    ''' <summary>
    ''' Code of the record shown in the details tab, taken from the grid's Fin_AR_CAItem_Code cell;
    ''' reset to "" whenever the form is cleared.
    ''' </summary>
    Private sFinCode As String
    ''' <summary>
    ''' Unsaved-edit state; every handler that resets or reloads the controls sets Clean last,
    ''' because the control change events it triggers set it Dirty.
    ''' </summary>
    Dim mblnDirty As clsData.Modified
    ''' <summary>
    ''' Set to 1 once a record is loaded from the grid and back to 0 on returning to the summary
    ''' tab; passed to gf_DeleteInfo when deleting.
    ''' </summary>
    Dim iDeleteDirty As Integer
    ''' <summary>
    ''' Grid row index of the loaded record; NavigateUp and NavigateDown step from it and update it
    ''' only after a successful load.
    ''' </summary>
    Dim iCurRow As Integer
    ''' <summary>
    ''' 1 while a close prompt is in progress, which makes tabpDetails_Leave skip its own prompt.
    ''' </summary>
    Dim iClickTime As Integer
    Dim dsData As New DataGridView
    ''' <summary>
    ''' Last summary filter text, re-applied when returning to the summary tab; "" and ".........."
    ''' both count as no filter.
    ''' </summary>
    Dim lFilter As String
    ''' <summary>
    ''' Working reference to the grid's DataTable while a filter is re-applied.
    ''' </summary>
    Dim dtTable As DataTable

#Region "Base Class Functions"
#Region "Declaration and Intialization of Other Variables"
#End Region

#Region "M Code - Not to be deleted?"
#End Region

#Region "Toolbar Functions"



#End Region

#Region "INTERFACE FUNCTION"

#End Region
#End Region

#Region "Form Method"
    ''' <summary>
    ''' iClickTime is raised first so the details tab's leave prompt stays quiet during the close.
    ''' Cancel keeps the form open. Yes closes only after the security check, validation and save
    ''' all succeed; any failure cancels the close and drops iClickTime back to 0. Any other answer
    ''' lets the form close without saving.
    ''' </summary>
    Private Sub M_AR_CAItem_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim iChoice As Integer
        iClickTime = 1
        iChoice = clsData.gf_CloseForm2(Me, mblnDirty)
        Select Case iChoice
            Case vbCancel
                iClickTime = 0
                e.Cancel = True
            Case vbYes
                With pclsMARCAItem
                    If .gf_ValidateUserSecurities(True) = True Then
                        If pclsMARCAItem.gf_Validate(FinDefTax.mdiMain.ErrorProvider, chkFilterOption, cboAssetType, cboMainCat, cboSubCat, cboAssetItem, txtCAItemCode, txtDescription, cboCAClass, sFinCode) Then
                            If pclsMARCAItem.gf_SaveRecord(sFinCode, txtCAItemCode, txtDescription, cboAssetItem, cboCAClass, dpDate, chkAARateFactor, chkIsDisposalItem, Me.Name) Then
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
        End Select
    End Sub

    ''' <summary>
    ''' Sets the field length limits, prepares the grid and the two top-level lookups, then resets
    ''' the details. The Clean flag comes last because gs_ClearForm can fire TextChanged handlers
    ''' that mark the form Dirty.
    ''' </summary>
    Private Sub M_AR_CAItem_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With pclsMARCAItem
            .gf_SetMaxlengthVer2(Me, "M_AR_CAItem", Nothing)
            .gf_IntializeForm(dgvSummary, cboAssetType, cboCAClass)
        End With
        gs_ClearForm()
        mblnDirty = clsData.Modified.Clean
    End Sub

    ''' <summary>
    ''' The permission check runs when the form is shown; closing here passes through FormClosing
    ''' while the form is still Clean, so no save prompt appears.
    ''' </summary>
    Private Sub M_AR_CAItem_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        If clsData.gf_ValidateAllowViewForm("MultiSetup", clsData.UserGroupId, False) = False Then
            Me.Close()
            Exit Sub
        End If
    End Sub
#End Region

#Region "Control Method"
#Region "cboAssetType"
    ''' <summary>
    ''' Hides the key column of the asset type lookup grid and sizes its description column.
    ''' </summary>
    Private Sub cboAssetType_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboAssetType.DataCompleteBinding
        With cboAssetType.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_AssetType_Code").Visible = False
            .Columns("Description").HeaderText = "Description"
            .Columns("Description").Width = 150
        End With
    End Sub

    ''' <summary>
    ''' In cascade mode, each change empties the three lower selections and refills the main
    ''' category list. Only main category is enabled, and only when a type is chosen. Emptying
    ''' cboMainCat also fires its own TextChanged, which clears further down. With the filter option
    ''' checked, only the dirty flag changes.
    ''' </summary>
    Private Sub cboAssetType_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAssetType.TextChanged
        FinDefTax.mdiMain.ErrorProvider.Clear()
        If chkFilterOption.Checked = False Then
            cboMainCat.Text = ""
            cboSubCat.Text = ""
            cboAssetItem.Text = ""
            pclsMARAssetRegister.gf_MainCat(cboAssetType, cboMainCat)
            If cboAssetType.Text.Trim = "" Then
                cboMainCat.Enabled = False
                cboSubCat.Enabled = False
                cboAssetItem.Enabled = False
            Else
                cboMainCat.Enabled = True
                cboSubCat.Enabled = False
                cboAssetItem.Enabled = False
            End If
        End If
        mblnDirty = clsData.Modified.Dirty
    End Sub
#End Region

#Region "cboMainCat"
    ''' <summary>
    ''' Hides the key and row number columns and labels the visible code and description columns of
    ''' the main category lookup.
    ''' </summary>
    Private Sub cboMainCat_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboMainCat.DataCompleteBinding
        With cboMainCat.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_MainCategory_Code").Visible = False
            .Columns("RowNo").Visible = False
            .Columns("Code").HeaderText = "Main Category Code"
            .Columns("Code").Width = 140
            .Columns("Description").HeaderText = "Main Category"
            .Columns("Description").Width = 150
        End With
    End Sub

    ''' <summary>
    ''' Same cascade one level down: clears sub category and asset item, refills sub categories for
    ''' the chosen main category, and enables sub category only when a main category is present.
    ''' </summary>
    Private Sub cboMainCat_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMainCat.TextChanged
        FinDefTax.mdiMain.ErrorProvider.Clear()
        If chkFilterOption.Checked = False Then
            cboSubCat.Text = ""
            cboAssetItem.Text = ""
            pclsMARAssetRegister.gf_SubCat(cboMainCat, cboSubCat)
            If cboMainCat.Text.Trim = "" Then
                cboSubCat.Enabled = False
                cboAssetItem.Enabled = False

            Else
                cboSubCat.Enabled = True
                cboAssetItem.Enabled = False
            End If
        End If
        mblnDirty = clsData.Modified.Dirty
    End Sub
#End Region

#Region "cboSubCat"
    ''' <summary>
    ''' Hides the key and row number columns of the sub category lookup and labels the rest.
    ''' </summary>
    Private Sub cboSubCat_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboSubCat.DataCompleteBinding
        With cboSubCat.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_SubCategory_Code").Visible = False
            .Columns("RowNo").Visible = False
            .Columns("Code").HeaderText = "Sub Category Code"
            .Columns("Code").Width = 140
            .Columns("Description").HeaderText = "Sub Category"
            .Columns("Description").Width = 150
        End With
    End Sub

    ''' <summary>
    ''' In cascade mode, refills the asset item list for the chosen sub category and enables it only
    ''' when a sub category is present.
    ''' </summary>
    Private Sub cboSubCat_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSubCat.TextChanged
        FinDefTax.mdiMain.ErrorProvider.Clear()
        If chkFilterOption.Checked = False Then
            cboAssetItem.Text = ""
            pclsMARCAItem.gf_AssetItemNotFL(cboAssetItem, chkFilterOption, cboSubCat)
            If cboSubCat.Text.Trim = "" Then
                cboAssetItem.Enabled = False
            Else
                cboAssetItem.Enabled = True
            End If
        End If
        mblnDirty = clsData.Modified.Dirty
    End Sub
#End Region

#Region "cboAssetItem"
    ''' <summary>
    ''' Hides the key and row number columns of the asset item lookup and labels the code and
    ''' description columns.
    ''' </summary>
    Private Sub cboAssetItem_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboAssetItem.DataCompleteBinding
        With cboAssetItem.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_Item_Code").Visible = False
            .Columns("RowNo").Visible = False
            .Columns("Code").HeaderText = "Asset Item Code"
            .Columns("Code").Width = 140
            .Columns("Description").HeaderText = "Asset Item"
            .Columns("Description").Width = 150
        End With
    End Sub

    ''' <summary>
    ''' Hands the chosen item, the filter option and the three parent lookups to the helper's
    ''' gf_IntializeForm overload, then marks the form Dirty.
    ''' </summary>
    Private Sub cboAssetItem_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAssetItem.TextChanged
        pclsMARCAItem.gf_IntializeForm(cboAssetItem, chkFilterOption, cboAssetType, cboMainCat, cboSubCat)
        FinDefTax.mdiMain.ErrorProvider.Clear()
        mblnDirty = clsData.Modified.Dirty
    End Sub
#End Region

#Region "cboCAClass"
    ''' <summary>
    ''' Hides the key and row number columns of the CA class lookup grid.
    ''' </summary>
    Private Sub cboCAClass_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboCAClass.DataCompleteBinding
        With cboCAClass.frmLookUpDGV.dgvLookUp
            .Columns("Fin_Class_Code").Visible = False
            .Columns("RowNo").Visible = False
        End With
    End Sub
#End Region

#Region "chkFilterOption"
    ''' <summary>
    ''' Checked: the three parent lookups are locked and asset item is filled and enabled on its
    ''' own. Unchecked: the chain is rebuilt top down, and each level is refilled and enabled only
    ''' if the level above it has text.
    ''' </summary>
    Private Sub chkFilterOption_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFilterOption.CheckedChanged
        FinDefTax.mdiMain.ErrorProvider.Clear()
        If chkFilterOption.Checked = True Then
            cboAssetType.Enabled = False
            cboMainCat.Enabled = False
            cboSubCat.Enabled = False
            cboAssetItem.Enabled = True
            pclsMARCAItem.gf_AssetItemNotFL(cboAssetItem, chkFilterOption, cboSubCat)
        Else
            cboAssetType.Enabled = True
            If cboAssetType.Text.Trim <> "" Then
                pclsMARAssetRegister.gf_MainCat(cboAssetType, cboMainCat)
                cboMainCat.Enabled = True
            Else
                cboMainCat.Enabled = False
            End If

            If cboMainCat.Text.Trim <> "" Then
                pclsMARAssetRegister.gf_SubCat(cboMainCat, cboSubCat)
                cboSubCat.Enabled = True
            Else
                cboSubCat.Enabled = False
            End If

            If cboSubCat.Text.Trim <> "" Then
                pclsMARCAItem.gf_AssetItemNotFL(cboAssetItem, chkFilterOption, cboSubCat)
                cboAssetItem.Enabled = True
            Else
                cboAssetItem.Enabled = False
            End If
        End If
        mblnDirty = clsData.Modified.Dirty
    End Sub
#End Region

#End Region

#Region "Routine Method"
    ''' <summary>
    ''' Puts the details tab back to its starting state: no code, cascade reset, today's date, AA
    ''' rate factor on and disposal item off. Setting chkFilterOption last raises CheckedChanged
    ''' only if it was unchecked; that handler then disables the three parent lookups enabled just
    ''' above.
    ''' </summary>
    Private Sub gs_ClearForm()
        sFinCode = ""
        cboAssetType.Text = ""
        cboAssetType.Enabled = True
        cboMainCat.Text = ""
        cboMainCat.Enabled = False
        cboSubCat.Text = ""
        cboSubCat.Enabled = False
        cboAssetItem.Text = ""
        cboAssetItem.Enabled = False
        chkFilterOption.Checked = True
        dpDate.Value = Now().Date
        chkAARateFactor.Checked = True
        chkIsDisposalItem.Checked = False
    End Sub

    ''' <summary>
    ''' Starts a new entry: clears the code and every control, re-initialises the grid and lookups,
    ''' then moves to the details tab with the form Clean.
    ''' </summary>
    Private Sub dgvSummary_labelAdd_Click() Handles dgvSummary.labelAdd_Click
        sFinCode = ""
        pclsMARCAItem.gf_ClearFormVer2(Me)
        pclsMARCAItem.gf_IntializeForm(dgvSummary, cboAssetType, cboCAClass)
        gs_ClearForm()
        tabInfomation.SelectTab("tabpDetails")
        cboAssetType.Focus()
        mblnDirty = clsData.Modified.Clean
    End Sub

    ''' <summary>
    ''' Ignores clicks on an empty grid. Records the row index for navigation and the record code
    ''' from the hidden key column, then loads the record. It remembers the grid's filter text so
    ''' returning to the summary can re-apply it.
    ''' </summary>
    Private Sub dgvSummary_DoubleClick() Handles dgvSummary.DGV_Ext_CellDoubleClick
        If dgvSummary.dgvData.RowCount <= 0 Then Exit Sub
        lFilter = dgvSummary.lblFilter.Text
        iCurRow = dgvSummary.dgvData.CurrentRow.Index
        sFinCode = dgvSummary.dgvData.CurrentRow.Cells("Fin_AR_CAItem_Code").Value
        RetrieveFormData()
        tabInfomation.SelectTab("tabpDetails")
        If dgvSummary.lblFilter.Text <> "" Then
            If dgvSummary.lblFilter.Text <> ".........." Then lFilter = dgvSummary.lblFilter.Text
        End If
        cboAssetType.Focus()
        iDeleteDirty = 1
        mblnDirty = clsData.Modified.Clean
    End Sub

    ''' <summary>
    ''' Deletion needs the security check (False variant), gf_Validate on the code, and a Yes from
    ''' gf_DeleteInfo, in that order. Afterwards the form is reset and the summary tab shown. Any
    ''' refusal leaves the form as it was.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnDelete_Click() Handles tlbBsForm.ToolBarbtnDelete_Click
        With pclsMARCAItem
            If .gf_ValidateUserSecurities(False) = True Then
                If .gf_Validate(sFinCode) = True Then
                    If clsData.gf_DeleteInfo(iDeleteDirty, False) = Windows.Forms.DialogResult.Yes Then
                        .gf_DeleteRecord(sFinCode, Me.Name)
                        .gf_ClearFormVer2(Me)
                        .gf_IntializeForm(dgvSummary, cboAssetType, cboCAClass)
                        gs_ClearForm()
                        mblnDirty = clsData.Modified.Clean
                        tabInfomation.SelectTab("tabpSummary")
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' The form is marked Clean before Close so that FormClosing does not prompt to save the record
    ''' just saved. Any failed step leaves the form open with its edits.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNClose_Click() Handles tlbBsForm.ToolBarbtnSaveNClose_Click
        With pclsMARCAItem
            If .gf_ValidateUserSecurities(True) = True Then
                If .gf_Validate(FinDefTax.mdiMain.ErrorProvider, chkFilterOption, cboAssetType, cboMainCat, cboSubCat, cboAssetItem, txtCAItemCode, txtDescription, cboCAClass, sFinCode) = True Then
                    If .gf_SaveRecord(sFinCode, txtCAItemCode, txtDescription, cboAssetItem, cboCAClass, dpDate, chkAARateFactor, chkIsDisposalItem, Me.Name) = True Then
                        mblnDirty = clsData.Modified.Clean
                        Me.Close()
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' After a successful save, resets everything for the next entry; a failed step keeps the
    ''' entered data on screen.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNNew_Click() Handles tlbBsForm.ToolBarbtnSaveNNew_Click
        With pclsMARCAItem
            If .gf_ValidateUserSecurities(True) = True Then
                If .gf_Validate(FinDefTax.mdiMain.ErrorProvider, chkFilterOption, cboAssetType, cboMainCat, cboSubCat, cboAssetItem, txtCAItemCode, txtDescription, cboCAClass, sFinCode) = True Then
                    If .gf_SaveRecord(sFinCode, txtCAItemCode, txtDescription, cboAssetItem, cboCAClass, dpDate, chkAARateFactor, chkIsDisposalItem, Me.Name) = True Then
                        .gf_ClearFormVer2(Me)
                        .gf_IntializeForm(dgvSummary, cboAssetType, cboCAClass)
                        gs_ClearForm()
                        cboAssetType.Focus()
                        mblnDirty = clsData.Modified.Clean
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' iClickTime stays 1 while the prompt is open so tabpDetails_Leave does not raise a second
    ''' prompt, and drops to 0 afterwards.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnClose_Click() Handles tlbBsForm.ToolBarbtnClose_Click
        iClickTime = 1
        ' Only Yes leads to Save and Close. Only No marks the form Clean; after Cancel or a failed
        ' save the edits are still tracked as unsaved.
        Select Case clsData.gf_CloseForm(Me, mblnDirty)
            Case Windows.Forms.DialogResult.Yes
                tlbBsForm_ToolBarbtnSaveNClose_Click()
            Case Windows.Forms.DialogResult.No
                mblnDirty = clsData.Modified.Clean
        End Select
        iClickTime = 0
    End Sub

    ''' <summary>
    ''' If gf_NavigateRecord answers Yes, the record is saved first and the form moves only after
    ''' the save succeeds; a failed step stays on the current record. Any other answer moves without
    ''' saving. gs_ClearForm does not touch iCurRow, so the step still starts from the loaded row.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnDown_Click() Handles tlbBsForm.ToolBarbtnDown_Click
        With pclsMARCAItem
            If clsData.gf_NavigateRecord(mblnDirty) = Windows.Forms.DialogResult.Yes Then
                If .gf_ValidateUserSecurities(True) = True Then
                    If .gf_Validate(FinDefTax.mdiMain.ErrorProvider, chkFilterOption, cboAssetType, cboMainCat, cboSubCat, cboAssetItem, txtCAItemCode, txtDescription, cboCAClass, sFinCode) = True Then
                        If .gf_SaveRecord(sFinCode, txtCAItemCode, txtDescription, cboAssetItem, cboCAClass, dpDate, chkAARateFactor, chkIsDisposalItem, Me.Name) = True Then
                            .gf_ClearFormVer2(Me)
                            .gf_IntializeForm(dgvSummary, cboAssetType, cboCAClass)
                            gs_ClearForm()
                            NavigateDown()
                            mblnDirty = clsData.Modified.Clean
                        End If
                    End If
                End If
            Else
                NavigateDown()
            End If
        End With
    End Sub
    ''' <summary>
    ''' Mirror of the down button: save on Yes and move only after a successful save, otherwise move
    ''' straight away.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnUp_Click() Handles tlbBsForm.ToolBarbtnUp_Click
        With pclsMARCAItem
            If clsData.gf_NavigateRecord(mblnDirty) = Windows.Forms.DialogResult.Yes Then
                If .gf_ValidateUserSecurities(True) = True Then
                    If .gf_Validate(FinDefTax.mdiMain.ErrorProvider, chkFilterOption, cboAssetType, cboMainCat, cboSubCat, cboAssetItem, txtCAItemCode, txtDescription, cboCAClass, sFinCode) = True Then
                        If .gf_SaveRecord(sFinCode, txtCAItemCode, txtDescription, cboAssetItem, cboCAClass, dpDate, chkAARateFactor, chkIsDisposalItem, Me.Name) = True Then
                            .gf_ClearFormVer2(Me)
                            .gf_IntializeForm(dgvSummary, cboAssetType, cboCAClass)
                            gs_ClearForm()
                            NavigateUp()
                            mblnDirty = clsData.Modified.Clean
                        End If
                    End If
                End If
            Else
                NavigateUp()
            End If
        End With
    End Sub

#Region "Up Down Navigation"
    ''' <summary>
    ''' Stops at the first row. iCurRow is decreased only after the load succeeds, so row and code
    ''' stay paired. If reading the cell or loading throws, the previous code is restored. Example:
    ''' iCurRow 3 loads row 2 and becomes 2.
    ''' </summary>
    Private Sub NavigateUp()
        Dim sPrevCode As String = sFinCode
        Try
            If iCurRow > 0 Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow - 1).Cells("Fin_AR_CAItem_Code").Value
                RetrieveFormData()

                mblnDirty = clsData.Modified.Clean
                iCurRow -= 1
            End If
        Catch ex As Exception
            sFinCode = sPrevCode
        End Try
    End Sub

    ''' <summary>
    ''' Stops at the last row. With 5 rows, iCurRow 4 does not move and iCurRow 2 loads row 3. A
    ''' failure restores the previous code and leaves iCurRow unchanged.
    ''' </summary>
    Private Sub NavigateDown()
        Dim sPrevCode As String = sFinCode
        Try
            If iCurRow < dgvSummary.dgvData.Rows.Count - 1 Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow + 1).Cells("Fin_AR_CAItem_Code").Value
                RetrieveFormData()
                mblnDirty = clsData.Modified.Clean
                iCurRow += 1
            End If
        Catch ex As Exception
            sFinCode = sPrevCode
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Shared handler for the detail fields: any edit marks the form Dirty and clears earlier
    ''' validation errors.
    ''' </summary>
    Private Sub DataTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles txtCAItemCode.TextChanged, cboCAClass.TextChanged, dpDate.ValueChanged, txtDescription.TextChanged, _
    chkAARateFactor.CheckedChanged, chkIsDisposalItem.CheckedChanged
        mblnDirty = clsData.Modified.Dirty
        FinDefTax.mdiMain.ErrorProvider.Clear()
    End Sub

    ''' <summary>
    ''' Fills every detail control for sFinCode through the helper. Callers set Clean afterwards,
    ''' because filling raises the change events.
    ''' </summary>
    Private Sub RetrieveFormData()
        pclsMARCAItem.gf_RetrieveRecord(sFinCode, cboAssetType, cboMainCat, cboSubCat, cboAssetItem, chkFilterOption, txtCAItemCode, txtDescription, dpDate, cboCAClass, chkAARateFactor, chkIsDisposalItem)
    End Sub

    ''' <summary>
    ''' Tab index 0 with unsaved edits sends the user back to details. Otherwise the details are
    ''' reset, and any remembered filter is applied as a Like '%text%' RowFilter on string columns 1
    ''' to Count-2, with quotes doubled: O'Ne becomes O''Ne. Each string column replaces the
    ''' previous filter. The loop stops and rebinds the table at the first column with MaxLength
    ''' above 0 whose filtered view has rows.
    ''' </summary>
    Private Sub TabInfomation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabInfomation.Click
        If tabInfomation.SelectedIndex = 0 Then
            If mblnDirty = clsData.Modified.Dirty Then
                tabInfomation.SelectTab("tabpDetails")
                Exit Sub
            End If
            pclsMARCAItem.gf_ClearFormVer2(Me)
            pclsMARCAItem.gf_IntializeForm(dgvSummary, cboAssetType, cboCAClass)
            gs_ClearForm()
            FinDefTax.mdiMain.ErrorProvider.Clear()
            mblnDirty = clsData.Modified.Clean
            iDeleteDirty = 0
            If lFilter = "" Or lFilter = ".........." Then
                Exit Sub
            End If
            dtTable = dgvSummary.dgvData.DataSource
            For i As Integer = 1 To dtTable.Columns.Count - 2
                If dtTable.Columns(i).DataType.Equals(Type.GetType("System.String")) Then
                    dtTable.DefaultView.RowFilter = "" & dtTable.Columns(i).ColumnName & " Like '%" & lFilter.Replace("'", "''") & "%'"
                End If
                If dtTable.Columns(i).MaxLength > 0 Then
                    If dtTable.DefaultView.Count > 0 Then
                        dgvSummary.dgvData.DataSource = dtTable
                        Exit For
                    End If
                End If
            Next

        Else
            ' Selecting the details tab keeps its content, marks it Clean, and remembers the
            ' grid's filter unless it is the placeholder.
            cboAssetType.Focus()
            mblnDirty = clsData.Modified.Clean
            If dgvSummary.lblFilter.Text = ".........." Then
                Exit Sub
            Else
                lFilter = dgvSummary.lblFilter.Text
            End If
        End If

    End Sub

    ''' <summary>
    ''' Skipped while a close is in progress (iClickTime = 1), so the same edits are not prompted
    ''' for twice.
    ''' </summary>
    Private Sub tabpDetails_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabpDetails.Leave
        If iClickTime <> 1 Then
            ' Yes goes through Save and New. Cancel keeps the edits. Any other answer discards
            ' them by resetting the form.
            Dim lCloseForm As Windows.Forms.DialogResult = clsData.gf_CloseForm(mblnDirty)
            If lCloseForm = Windows.Forms.DialogResult.Yes Then
                tlbBsForm_ToolBarbtnSaveNNew_Click()
            ElseIf lCloseForm <> Windows.Forms.DialogResult.Cancel Then
                pclsMARCAItem.gf_ClearFormVer2(Me)
                pclsMARCAItem.gf_IntializeForm(dgvSummary, cboAssetType, cboCAClass)
                gs_ClearForm()
                mblnDirty = clsData.Modified.Clean
            End If
        End If
    End Sub
#End Region
End Class
