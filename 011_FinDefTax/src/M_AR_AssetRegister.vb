' Maintains asset register items on a two-tab Windows form: a summary grid lists the records, and
' a details tab edits one of them. Double-clicking a grid row or using the up and down toolbar
' buttons loads a record into the details controls through pclsMARAssetRegister. The toolbar
' buttons validate, save, delete or clear through that same object. The form tracks pending edits
' in mblnDirty, the code of the loaded record in sFinCode and the loaded row's grid position in
' iCurRow. Every path that fills or clears the controls must reset mblnDirty to Clean afterwards,
' because the change handlers mark the form Dirty while the controls are being set.
Option Strict Off
Option Explicit On 

Imports DrateTix

Public Class M_AR_AssetRegister

#Region "Declare Local Variables"
    ''' <summary>
    ''' Performs all validation, lookup loading, retrieval, saving and deletion for this form; the
    ''' form only passes it its controls.
    ''' </summary>
    Private pclsMARAssetRegister As New clsMARAssetRegister
    ''' <summary>
    ''' Code of the record loaded from the summary grid. It is reset to empty whenever the form is
    ''' cleared for a new entry, and it is passed to gf_Validate, gf_SaveRecord and gf_DeleteRecord.
    ''' </summary>
    Private sFinCode As String
    ''' <summary>
    ''' Set to Dirty by the change handlers and to Clean after every load, clear or successful save;
    ''' the close, navigate and tab-leave prompts read it.
    ''' </summary>
    Private mblnDirty As clsData.Modified
    ''' <summary>
    ''' Set to 1 once a record is opened from the grid and to 0 when the form returns to the first
    ''' tab; the delete confirmation receives it.
    ''' </summary>
    Private iDeleteDirty As Integer
    ''' <summary>
    ''' Index in dgvSummary.dgvData of the record being edited; NavigateUp and NavigateDown move
    ''' from it.
    ''' </summary>
    Private iCurRow As Integer
    ''' <summary>
    ''' Set to 1 while close handling runs, so that tabpDetails_Leave, which fires as the form
    ''' closes, does not show its own save prompt.
    ''' </summary>
    Private iClickTime As Integer
    Private dsData As New System.Windows.Forms.DataGridView
    ''' <summary>
    ''' Last filter text shown in the summary grid's filter label, kept so it can be reapplied when
    ''' the form returns to the first tab.
    ''' </summary>
    Dim lFilter As String
    Private dtTable As DataTable
#End Region

#Region "Toolbar Event"

    Private Sub tlbBsForm_ToolBarbtnClose_Click() Handles tlbBsForm.ToolBarbtnClose_Click
        ' Raised before the prompt so that the details-tab Leave triggered by this dialog or by
        ' closing is skipped.
        iClickTime = 1
        Dim dlgResult As DialogResult = clsData.gf_CloseForm(Me, mblnDirty)
        If dlgResult = DialogResult.Yes Then
            ' Saves and closes; that handler sets mblnDirty to Clean before calling Me.Close, so
            ' FormClosing does not save a second time.
            tlbBsForm_ToolBarbtnSaveNClose_Click()
        ElseIf dlgResult <> DialogResult.Cancel Then
            ' Cleared when the edits are discarded, so a FormClosing raised afterwards sees no pending changes
            ' and does not prompt again.
            mblnDirty = clsData.Modified.Clean
        End If
        iClickTime = 0
    End Sub

    ''' <summary>
    ''' Last chance to save when the form closes by any route. A Yes answer runs the same security
    ''' check, validation and save as the toolbar, and cancels the close if any of them fails.
    ''' Cancel keeps the form open, and any other answer lets it close. iClickTime is put back to 0
    ''' only on the paths that keep the form open.
    ''' </summary>
    Private Sub M_AR_AssetRegister_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) _
        Handles MyBase.FormClosing
        iClickTime = 1
        Select Case clsData.gf_CloseForm2(Me, mblnDirty)
            Case DialogResult.Yes
                With pclsMARAssetRegister
                    If .gf_ValidateUserSecurities(True) = False Then
                        iClickTime = 0
                        e.Cancel = True
                        Exit Sub
                    End If
                    If .gf_Validate(mdiMain.ErrorProvider, cboAssetType, cboMainCat, cboSubCat, txtAssetCode, _
                                    txtDescription, cboBizSource, cboLocation, cboDepartment, rbtnPercentage, _
                                    txtDepreciationRate, rbtnDenominator, txtDenominator, txtNumerator, _
                                    cboTypeofFinance, txtThreshold, chkUseThreshold, chkRetrictCF, sFinCode, _
                                    cboNetBookValueRestriction, numNetBookValueRestriction) Then
                        If .gf_SaveRecord(sFinCode, cboSubCat, txtAssetCode, txtDescription, _
                                                cboBizSource, cboLocation, cboDepartment, txtDepreciationRate, _
                                     txtDenominator, txtNumerator, cboTypeofFinance, txtThreshold, _
                                    chkUseThreshold, chkRetrictCF, chkNetBookValueRetriction, _
                                    cboNetBookValueRestriction, numNetBookValueRestriction, chkIsDisposalItem, Me.Name) Then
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

            Case DialogResult.Cancel
                iClickTime = 0
                e.Cancel = True

        End Select
    End Sub

#End Region

#Region "Shared Event"

    ''' <summary>
    ''' The same reset of mblnDirty is used after every clear: ps_ClearForm changes checkboxes and
    ''' combo text, which raise the change handlers and mark the form Dirty, so Clean has to be set
    ''' last.
    ''' </summary>
    Private Sub M_AR_AssetRegister_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With pclsMARAssetRegister
            .gf_SetMaxlengthVer2(Me, "M_AR_AssetItem", Nothing)
            .gf_IntializeForm(dgvSummary, cboAssetType, cboBizSource, cboLocation, cboDepartment, cboTypeofFinance, _
                              cboNetBookValueRestriction)
        End With
        ps_ClearForm()
        mblnDirty = clsData.Modified.Clean
    End Sub

    ''' <summary>
    ''' Checks the view permission for "MultiSetup" against the user's group after the form is
    ''' displayed, and closes it when this is refused. Load has already left mblnDirty Clean, so the
    ''' closing prompt has nothing to save.
    ''' </summary>
    Private Sub M_AR_AssetRegister_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        If clsData.gf_ValidateAllowViewForm("MultiSetup", clsData.UserGroupId, False) = False Then
            Me.Close()
        End If
    End Sub
#End Region

#Region "Local Event"

    ''' <summary>
    ''' Puts the controls into their new-entry state. Checking rbtnPercentage runs
    ''' rbtnDenominator_CheckedChanged, which disables and zeroes numerator and denominator.
    ''' Unchecking chkNetBookValueRetriction hides the restriction inputs when it was checked. The
    ''' category combos stay disabled until an asset type is chosen.
    ''' </summary>
    Private Sub ps_ClearForm()
        With Me
            cboMainCat.Enabled = False
            cboSubCat.Enabled = False
            rbtnPercentage.Checked = True
            chkNetBookValueRetriction.Checked = False
            cboNetBookValueRestriction.Text = ""
            cboTypeofFinance.Enabled = True
            chkIsDisposalItem.Checked = False
        End With
    End Sub

    ''' <summary>
    ''' Hides the key column of the asset type lookup and sizes its description column; the column
    ''' names must match what the lookup returns.
    ''' </summary>
    Private Sub cboAssetType_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboAssetType.DataCompleteBinding
        With Me.cboAssetType.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_AssetType_Code").Visible = False
            .Columns("Description").HeaderText = "Description"
            .Columns("Description").Width = 150
        End With
    End Sub
    ''' <summary>
    ''' First link of the category cascade. Blanking the main category here fires
    ''' cboMainCat_TextChanged, which in turn blanks and reloads the sub category. gf_MainCat
    ''' reloads the main category list for the chosen type. An empty asset type resets the whole
    ''' form through ps_ClearForm, which also returns the rate mode to percentage. The form is
    ''' marked Dirty in every case.
    ''' </summary>
    Private Sub cboAssetType_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAssetType.TextChanged
        mdiMain.ErrorProvider.Clear()
        cboMainCat.Text = ""
        cboSubCat.Text = ""
        pclsMARAssetRegister.gf_MainCat(cboAssetType, cboMainCat)
        If cboAssetType.Text.Trim = "" Then
            ps_ClearForm()
        Else
            cboMainCat.Enabled = True
            cboSubCat.Enabled = False
        End If
        mblnDirty = clsData.Modified.Dirty
    End Sub

    Private Sub cboMainCat_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboMainCat.DataCompleteBinding
        With Me.cboMainCat.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_MainCategory_Code").Visible = False
            .Columns("RowNo").Visible = False
            .Columns("Code").HeaderText = "Main Category Code"
            .Columns("Code").Width = 140
            .Columns("Description").HeaderText = "Main Category"
            .Columns("Description").Width = 150
        End With
    End Sub
    ''' <summary>
    ''' Second link of the cascade: the sub category is cleared and reloaded for the new main
    ''' category, and is enabled only while a main category is entered.
    ''' </summary>
    Private Sub cboMainCat_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMainCat.TextChanged
        mdiMain.ErrorProvider.Clear()
        cboSubCat.Text = ""
        pclsMARAssetRegister.gf_SubCat(cboMainCat, cboSubCat)
        If cboMainCat.Text.Trim = "" Then
            cboSubCat.Enabled = False
        Else
            cboSubCat.Enabled = True
        End If
        mblnDirty = clsData.Modified.Dirty
    End Sub

    Private Sub cboSubCat_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboSubCat.DataCompleteBinding
        With Me.cboSubCat.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_SubCategory_Code").Visible = False
            .Columns("RowNo").Visible = False
            .Columns("Code").HeaderText = "Sub Category Code"
            .Columns("Code").Width = 140
            .Columns("Description").HeaderText = "Sub Category"
            .Columns("Description").Width = 150
        End With
    End Sub

    Private Sub cboBizSource_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboBizSource.DataCompleteBinding
        With Me.cboBizSource.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_BizSource_Code").Visible = False
            .Columns("RowNo").Visible = False
        End With
    End Sub

    Private Sub cboLocation_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboLocation.DataCompleteBinding
        With Me.cboLocation.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_Location_Code").Visible = False
            .Columns("RowNo").Visible = False
        End With
    End Sub

    Private Sub cboDepartment_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboDepartment.DataCompleteBinding
        With Me.cboDepartment.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_Department_Code").Visible = False
            .Columns("RowNo").Visible = False
        End With
    End Sub

    ''' <summary>
    ''' Shared by the two parameter-based lookups. Unlike the other lookup handlers, it casts the
    ''' sender itself to FMerge_LookUpDGV to reach its grid, so it needs both lookups to return
    ''' ParameterID and RowNo columns.
    ''' </summary>
    Private Sub cboParameter_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) _
        Handles cboTypeofFinance.DataCompleteBinding, cboNetBookValueRestriction.DataCompleteBinding
        With CType(sender, DrateTix.FMerge_LookUpDGV).dgvLookUp
            .Columns("ParameterID").Visible = False
            .Columns("RowNo").Visible = False
        End With
    End Sub

    ''' <summary>
    ''' Starts a new entry: empties sFinCode, clears and reinitialises all controls, then moves to
    ''' the details tab. Clean is set last for the reason given in Load.
    ''' </summary>
    Private Sub dgvSummary_labelAdd_Click() Handles dgvSummary.labelAdd_Click
        sFinCode = ""
        pclsMARAssetRegister.gf_ClearFormVer2(Me)
        pclsMARAssetRegister.gf_IntializeForm(dgvSummary, cboAssetType, cboBizSource, cboLocation, cboDepartment, _
                                              cboTypeofFinance, cboNetBookValueRestriction)
        ps_ClearForm()

        tabInfomation.SelectTab("tabpDetails")
        cboAssetType.Focus()

        mblnDirty = clsData.Modified.Clean
    End Sub

    ''' <summary>
    ''' Deletion passes False to the security check, while every save path passes True. The
    ''' one-argument gf_Validate overload checks only the record code. After a Yes confirmation the
    ''' form is cleared, the summary grid is reloaded through gf_IntializeForm, and the summary tab
    ''' is shown.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnDelete_Click() Handles tlbBsForm.ToolBarbtnDelete_Click
        With pclsMARAssetRegister
            If .gf_ValidateUserSecurities(False) = False Then
                Exit Sub
            End If
            If .gf_Validate(sFinCode) = False Then
                Exit Sub
            End If
            If clsData.gf_DeleteInfo(iDeleteDirty, False) = DialogResult.Yes Then
                .gf_DeleteRecord(sFinCode, Me.Name)
                pclsMARAssetRegister.gf_ClearFormVer2(Me)
                ps_ClearForm()
                .gf_IntializeForm(dgvSummary, cboAssetType, cboBizSource, cboLocation, cboDepartment, _
                                  cboTypeofFinance, cboNetBookValueRestriction)
                sFinCode = ""
                mblnDirty = clsData.Modified.Clean
                tabInfomation.SelectTab("tabpSummary")
            End If

        End With
    End Sub

    ''' <summary>
    ''' Validation is given the ErrorProvider and the controls; saving goes ahead only when
    ''' validation returns True, and a failed save keeps the form open with its edits.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNClose_Click() Handles tlbBsForm.ToolBarbtnSaveNClose_Click
        With pclsMARAssetRegister
            If .gf_ValidateUserSecurities(True) = False Then
                Exit Sub
            End If
            If .gf_Validate(mdiMain.ErrorProvider, cboAssetType, cboMainCat, cboSubCat, txtAssetCode, _
                            txtDescription, cboBizSource, cboLocation, cboDepartment, rbtnPercentage, _
                            txtDepreciationRate, rbtnDenominator, txtDenominator, txtNumerator, _
                            cboTypeofFinance, txtThreshold, chkUseThreshold, chkRetrictCF, sFinCode, _
                            cboNetBookValueRestriction, numNetBookValueRestriction) Then
                If .gf_SaveRecord(sFinCode, cboSubCat, txtAssetCode, txtDescription, _
                                        cboBizSource, cboLocation, cboDepartment, txtDepreciationRate, _
                             txtDenominator, txtNumerator, cboTypeofFinance, txtThreshold, _
                             chkUseThreshold, chkRetrictCF, chkNetBookValueRetriction, _
                             cboNetBookValueRestriction, numNetBookValueRestriction, chkIsDisposalItem, Me.Name) Then

                    ' Cleared before closing so FormClosing finds no pending changes and does not
                    ' ask again.
                    mblnDirty = clsData.Modified.Clean
                    Me.Close()
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' After a successful save the form is cleared, and gf_IntializeForm reloads the summary grid.
    ''' The cursor then returns to the asset type for the next entry. A failed validation or save
    ''' leaves the edits in place.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNNew_Click() Handles tlbBsForm.ToolBarbtnSaveNNew_Click
        With pclsMARAssetRegister
            If .gf_ValidateUserSecurities(True) = False Then
                Exit Sub
            End If
            If .gf_Validate(mdiMain.ErrorProvider, cboAssetType, cboMainCat, cboSubCat, txtAssetCode, _
                            txtDescription, cboBizSource, cboLocation, cboDepartment, rbtnPercentage, _
                            txtDepreciationRate, rbtnDenominator, txtDenominator, txtNumerator, _
                            cboTypeofFinance, txtThreshold, chkUseThreshold, chkRetrictCF, sFinCode, _
                            cboNetBookValueRestriction, numNetBookValueRestriction) Then
                If .gf_SaveRecord(sFinCode, cboSubCat, txtAssetCode, txtDescription, _
                                        cboBizSource, cboLocation, cboDepartment, txtDepreciationRate, _
                                     txtDenominator, txtNumerator, cboTypeofFinance, txtThreshold, _
                                    chkUseThreshold, chkRetrictCF, chkNetBookValueRetriction, _
                                    cboNetBookValueRestriction, numNetBookValueRestriction, chkIsDisposalItem, Me.Name) Then
                    .gf_ClearFormVer2(Me)
                    ps_ClearForm()
                    .gf_IntializeForm(dgvSummary, cboAssetType, cboBizSource, cboLocation, cboDepartment, _
                                      cboTypeofFinance, cboNetBookValueRestriction)
                    sFinCode = ""
                    cboAssetType.Focus()
                    mblnDirty = clsData.Modified.Clean
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' gf_NavigateRecord asks about pending changes. Yes saves first and moves only if validation
    ''' and save succeed, so a failure keeps the current record on screen. Any other answer moves at
    ''' once, and the loaded neighbour replaces unsaved edits. The down button follows the same
    ''' pattern.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnUp_Click() Handles tlbBsForm.ToolBarbtnUp_Click
        With pclsMARAssetRegister
            If clsData.gf_NavigateRecord(mblnDirty) = DialogResult.Yes Then
                If .gf_ValidateUserSecurities(True) = False Then
                    Exit Sub
                End If
                If .gf_Validate(mdiMain.ErrorProvider, cboAssetType, cboMainCat, cboSubCat, txtAssetCode, _
                                txtDescription, cboBizSource, cboLocation, cboDepartment, rbtnPercentage, _
                                txtDepreciationRate, rbtnDenominator, txtDenominator, txtNumerator, _
                                cboTypeofFinance, txtThreshold, chkUseThreshold, chkRetrictCF, sFinCode, _
                                cboNetBookValueRestriction, numNetBookValueRestriction) Then
                    If .gf_SaveRecord(sFinCode, cboSubCat, txtAssetCode, txtDescription, _
                                 cboBizSource, cboLocation, cboDepartment, txtDepreciationRate, _
                                 txtDenominator, txtNumerator, cboTypeofFinance, txtThreshold, _
                                chkUseThreshold, chkRetrictCF, chkNetBookValueRetriction, _
                                cboNetBookValueRestriction, numNetBookValueRestriction, chkIsDisposalItem, Me.Name) Then
                        .gf_ClearFormVer2(Me)
                        ps_ClearForm()
                        .gf_IntializeForm(dgvSummary, cboAssetType, cboBizSource, cboLocation, cboDepartment, _
                                          cboTypeofFinance, cboNetBookValueRestriction)
                        sFinCode = ""
                        NavigateUp()
                    End If
                End If
            Else
                NavigateUp()
            End If
        End With
    End Sub

    Private Sub tlbBsForm_ToolBarbtnDown_Click() Handles tlbBsForm.ToolBarbtnDown_Click
        With pclsMARAssetRegister
            If clsData.gf_NavigateRecord(mblnDirty) = DialogResult.Yes Then
                If .gf_ValidateUserSecurities(True) = False Then
                    Exit Sub
                End If
                If .gf_Validate(mdiMain.ErrorProvider, cboAssetType, cboMainCat, cboSubCat, txtAssetCode, _
                                txtDescription, cboBizSource, cboLocation, cboDepartment, rbtnPercentage, _
                                txtDepreciationRate, rbtnDenominator, txtDenominator, txtNumerator, _
                                cboTypeofFinance, txtThreshold, chkUseThreshold, chkRetrictCF, sFinCode, _
                                cboNetBookValueRestriction, numNetBookValueRestriction) Then
                    If .gf_SaveRecord(sFinCode, cboSubCat, txtAssetCode, txtDescription, _
                                    cboBizSource, cboLocation, cboDepartment, txtDepreciationRate, _
                                    txtDenominator, txtNumerator, cboTypeofFinance, txtThreshold, _
                                    chkUseThreshold, chkRetrictCF, chkNetBookValueRetriction, _
                                    cboNetBookValueRestriction, numNetBookValueRestriction, chkIsDisposalItem, Me.Name) Then
                        .gf_ClearFormVer2(Me)
                        ps_ClearForm()
                        .gf_IntializeForm(dgvSummary, cboAssetType, cboBizSource, cboLocation, cboDepartment, _
                                          cboTypeofFinance, cboNetBookValueRestriction)
                        sFinCode = ""
                        NavigateDown()
                    End If
                End If
            Else
                NavigateDown()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Loads the grid row above iCurRow. With iCurRow = 3 it reads Fin_AR_Item_Code from row 2,
    ''' loads it, then sets iCurRow to 2; at row 0 nothing happens.
    ''' </summary>
    Private Sub NavigateUp()
        Try
            If iCurRow > 0 Then
                sFinCode = CStr(dgvSummary.dgvData.Rows(iCurRow - 1).Cells("Fin_AR_Item_Code").Value)
                RetrieveFormData()
                mblnDirty = clsData.Modified.Clean
                ' iCurRow moves only after the record has loaded. An exception is shown and
                ' leaves the index where it was.
                iCurRow -= 1
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the grid row below iCurRow. With 5 rows, iCurRow = 3 loads row 4, while iCurRow = 4 is
    ''' the last row and does nothing. The index is moved only after a successful load.
    ''' </summary>
    Private Sub NavigateDown()
        Try
            If iCurRow < dgvSummary.dgvData.Rows.Count - 1 Then
                sFinCode = CStr(dgvSummary.dgvData.Rows(iCurRow + 1).Cells("Fin_AR_Item_Code").Value)
                RetrieveFormData()
                mblnDirty = clsData.Modified.Clean
                iCurRow += 1
            End If
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Any edit to a detail field marks the form Dirty and removes the error marks left by a failed
    ''' validation. The category and asset type combos set Dirty in their own handlers.
    ''' </summary>
    Private Sub DataTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles txtDepreciationRate.TextChanged, txtDescription.TextChanged, txtNumerator.TextChanged, _
    txtThreshold.TextChanged, txtDenominator.TextChanged, numNetBookValueRestriction.TextChanged, cboSubCat.TextChanged, txtAssetCode.TextChanged, cboLocation.TextChanged, cboDepartment.TextChanged, cboBizSource.TextChanged, cboNetBookValueRestriction.TextChanged, cboTypeofFinance.TextChanged, chkIsDisposalItem.CheckedChanged
        mblnDirty = clsData.Modified.Dirty
        mdiMain.ErrorProvider.Clear()
    End Sub

    ''' <summary>
    ''' Both radio buttons share this handler, so one switch runs it twice, once for the button
    ''' being cleared and once for the button being set. Both runs read rbtnDenominator, so the
    ''' outcome is the same. The zeroed text boxes raise DataTextChanged and mark the form Dirty.
    ''' </summary>
    Private Sub rbtnDenominator_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnDenominator.CheckedChanged, rbtnPercentage.CheckedChanged
        If rbtnDenominator.Checked Then
            txtDenominator.Enabled = True
            txtNumerator.Enabled = True
            txtDepreciationRate.Enabled = False
            txtDepreciationRate.Text = 0
        Else
            txtDenominator.Enabled = False
            txtNumerator.Enabled = False
            txtDepreciationRate.Enabled = True
            txtDenominator.Text = 0
            txtNumerator.Text = 0
        End If
    End Sub

    ''' <summary>
    ''' Checking the box shows the restriction combo and amount and blanks both. Unchecking only
    ''' hides them and keeps their values; gf_SaveRecord receives the checkbox together with the
    ''' values.
    ''' </summary>
    Private Sub chkNetBookValueRetriction_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNetBookValueRetriction.CheckedChanged
        Try
            If chkNetBookValueRetriction.Checked = True Then
                cboNetBookValueRestriction.Visible = True
                cboNetBookValueRestriction.Text = ""
                numNetBookValueRestriction.Visible = True
                numNetBookValueRestriction.Text = 0
            Else
                cboNetBookValueRestriction.Visible = False
                numNetBookValueRestriction.Visible = False
            End If
            mblnDirty = clsData.Modified.Dirty
        Catch ex As Exception
            'Do nothing
        End Try
    End Sub
#End Region

#Region "Special for this form"

    ''' <summary>
    ''' Opens the double-clicked summary row in the details tab. An empty grid is ignored. The
    ''' filter label's text is kept unless it shows the placeholder "..........". iDeleteDirty is
    ''' set to 1 for the delete confirmation, and Clean is set after the load because filling the
    ''' controls marks the form Dirty.
    ''' </summary>
    Private Sub dgvSummary_DoubleClick() Handles dgvSummary.DGV_Ext_CellDoubleClick

        If dgvSummary.dgvData.RowCount <= 0 Then
            Exit Sub
        End If
        If dgvSummary.lblFilter.Text <> ".........." Then lFilter = dgvSummary.lblFilter.Text
        ' The row index is taken from the grid as it is currently displayed, so later up and down
        ' moves follow that order.
        iCurRow = dgvSummary.dgvData.CurrentRow.Index
        sFinCode = CStr(dgvSummary.dgvData.CurrentRow.Cells("Fin_AR_Item_Code").Value)
        RetrieveFormData()
        tabInfomation.SelectTab("tabpDetails")

        If dgvSummary.lblFilter.Text <> "" Then
            If dgvSummary.lblFilter.Text <> ".........." Then
                lFilter = dgvSummary.lblFilter.Text
            End If

        End If
        cboAssetType.Focus()
        iDeleteDirty = 1
        mblnDirty = clsData.Modified.Clean
    End Sub

    ''' <summary>
    ''' Fills every detail control from the record whose code is in sFinCode. Callers set sFinCode
    ''' first and reset mblnDirty afterwards.
    ''' </summary>
    Private Sub RetrieveFormData()
        pclsMARAssetRegister.gf_RetrieveRecord(sFinCode, cboAssetType, cboMainCat, cboSubCat, txtAssetCode, _
                                          txtDescription, cboBizSource, cboLocation, cboDepartment, rbtnPercentage, _
                                           rbtnDenominator, txtDepreciationRate, txtDenominator, txtNumerator, _
                                           cboTypeofFinance, txtThreshold, chkUseThreshold, chkRetrictCF, _
                                           chkNetBookValueRetriction, cboNetBookValueRestriction, numNetBookValueRestriction, chkIsDisposalItem)
    End Sub

    ''' <summary>
    ''' Tab index 0 returns to the list. With pending edits it forces the details tab back into
    ''' view. Otherwise it clears the form, reloads the grid through gf_IntializeForm, and reapplies
    ''' the saved filter text.
    ''' </summary>
    Private Sub TabInfomation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabInfomation.Click
        If tabInfomation.SelectedIndex = 0 Then
            If mblnDirty = clsData.Modified.Dirty Then
                tabInfomation.SelectTab("tabpDetails")
                Exit Sub
            End If
            pclsMARAssetRegister.gf_ClearFormVer2(Me)
            ps_ClearForm()
            pclsMARAssetRegister.gf_IntializeForm(dgvSummary, cboAssetType, cboBizSource, cboLocation, cboDepartment, _
                                                  cboTypeofFinance, cboNetBookValueRestriction)
            mdiMain.ErrorProvider.Clear()
            mblnDirty = clsData.Modified.Clean
            iDeleteDirty = 0

            If lFilter = "" Or lFilter = ".........." Then
                Exit Sub
            End If

            ' Filters on columns 1 to Count - 2, skipping the first and last; with 6 columns that
            ' is 1 to 4. Each string column in turn replaces the view's RowFilter with a Like
            ' '%text%' match, where a quote in the text is doubled ("a'b" becomes 'a''b'). The
            ' loop rebinds the table and stops at the first column whose MaxLength is positive and
            ' whose filtered view has rows. If no column passes, the view keeps the filter set by
            ' the last string column tried.
            dtTable = CType(dgvSummary.dgvData.DataSource, DataTable)
            Dim i As Integer
            For i = 1 To dtTable.Columns.Count - 2
                If dtTable.Columns(i).DataType.Equals(System.Type.GetType("System.String")) Then
                    dtTable.DefaultView.RowFilter = "" & dtTable.Columns(i).ColumnName & " Like '%" & (lFilter.Replace("'", "''")) & "%'"
                End If

                If dtTable.Columns(i).MaxLength > 0 Then
                    If dtTable.DefaultView.Count > 0 Then
                        dgvSummary.dgvData.DataSource = dtTable
                        Exit Sub
                    End If
                End If
            Next
        Else
            ' Moving to any other tab marks the form Clean and keeps the current filter label text
            ' unless it shows the placeholder.
            cboAssetType.Focus()
            mblnDirty = clsData.Modified.Clean

            If dgvSummary.lblFilter.Text = ".........." Then
                Exit Sub
            End If
            lFilter = dgvSummary.lblFilter.Text
        End If
    End Sub

    ''' <summary>
    ''' Leaving the details tab by any route other than closing runs a separate prompt overload that
    ''' takes only mblnDirty. Yes saves through the Save &amp; New handler, which clears the form
    ''' when the save succeeds. Any answer other than Cancel discards the edits and resets the form.
    ''' Cancel leaves everything as it is here, and TabInfomation_Click then returns to the details
    ''' tab while the form is still Dirty.
    ''' </summary>
    Private Sub tabpDetails_Leave(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles tabpDetails.Leave
        If iClickTime = 1 Then

        Else
            Dim lCloseForm As DialogResult = clsData.gf_CloseForm(mblnDirty)
            If lCloseForm = DialogResult.Yes Then
                tlbBsForm_ToolBarbtnSaveNNew_Click()
            ElseIf lCloseForm <> DialogResult.Cancel Then
                pclsMARAssetRegister.gf_ClearFormVer2(Me)
                ps_ClearForm()
                pclsMARAssetRegister.gf_IntializeForm(dgvSummary, cboAssetType, cboBizSource, cboLocation, cboDepartment, _
                                                      cboTypeofFinance, cboNetBookValueRestriction)
                mblnDirty = clsData.Modified.Clean
            End If
        End If
    End Sub

#End Region
 
End Class
