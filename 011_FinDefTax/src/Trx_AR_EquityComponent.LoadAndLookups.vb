' Runs the equity component entry form: closing with a save prompt, a view-permission check once
' the form is shown, initial setup, the cascading asset lookups, and the detail panel that loads
' once both an asset item and a period are chosen. Picking asset type, then main category, then
' sub category feeds each next lookup, unless the filter option is checked, in which case the
' asset item is picked directly. Changing the item or the period calls gs_RefreshForm, which
' always clears the detail first and reloads it only when both are set. The handlers share the
' flags blnFormLoad, blnDoubleClick, mblnDirty, iDeleteDirty and iClickTime, so the order in which
' they are set and reset matters.
Option Strict Off
Option Explicit On

Imports FMergeExtension

Imports FMergeWizard.WizControl
Imports FMergerReport


Partial Public Class Trx_AR_EquityComponent
    Inherits FinDefTax.bsForm

    '--------------------------------------------------  Form Event  ------------------------------------------------------ 
    Private Sub Trx_AR_EquityComponent_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Set to 1 so that tabpDetails_Leave, which exits at once while iClickTime is 1, does not
        ' show its own prompt during closing; every path that cancels the close puts it back to 0.
        iClickTime = 1
        ' Yes runs the security check, then validation, then save, and any failure cancels the
        ' close; Cancel keeps the form open; any other result lets the form close without saving.
        Select Case gf_CloseForm2(Me, mblnDirty)
            Case DialogResult.Yes
                With pclsTrxAREquityComponent
                    If .gf_ValidateUserSecurities(True) = False Then
                        iClickTime = 0
                        e.Cancel = True
                    Else
                        ' Validation runs only after the security check passes, and the save only
                        ' after validation passes, so a record is never saved with failed checks.
                        If .gf_Validate(mdiMain.ErrorProvider, sFinCode, chkFilterOption, cboPeriod, cboAssetType, cboMainCat, cboSubCat, cboAssetItem, txtPrevTaxRate, txtCurrentTaxRate) = True Then
                            If .gf_SaveRecord(sFinCode, cboPeriod, cboAssetItem, txtPrevTaxRate, txtCurrentTaxRate, txtHACarryingAmount, txtCFCarryAmount, txtCurrent, Me.Name) = True Then
                                mblnDirty = Modified.Clean
                            Else
                                iClickTime = 0
                                e.Cancel = True
                            End If
                        Else
                            iClickTime = 0
                            e.Cancel = True
                        End If
                    End If
                End With
            ' Cancel only keeps the form open, and the unsaved changes and dirty state stay as
            ' they were.
            Case DialogResult.Cancel
                iClickTime = 0
                e.Cancel = True
        End Select
    End Sub

    Private Sub Trx_AR_EquityComponent_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' The permission check runs on Shown rather than Load, so a user without access sees the
        ' form close right after it opens.
        If gf_ValidateAllowViewForm("MultiAssetEquity", UserGroupId, False) = False Then
            Me.Close()
        End If
    End Sub

    Private Sub Trx_AR_EquityComponent_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With pclsTrxAREquityComponent
            ' Sets control max lengths for this form, then loads the summary grid, year, period
            ' and asset type lookups and the default tax rate fields.
            Call .gf_SetMaxlengthVer2(Me, "Trx_AR_EquityComponents_Main", Nothing)
            Call .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboAssetType, _
            mdiMain.ErrorProvider, mdiMain.InfoProvider, txtIncomeComTaxRateDiff, txtChgTaxRate, txtStatutoryTaxRate)
        End With
        ' In "YEAR" mode there is no period to pick first, so focus starts on the asset type;
        ' otherwise it starts on the period.
        If gTransactionYearType = "YEAR" Then cboAssetType.Focus() Else cboPeriod.Focus()

        blnFormLoad = False
        blnDoubleClick = False
        ' Clearing sets control texts and sets chkFilterOption to True, which can fire the
        ' TextChanged and CheckedChanged handlers, and each of them marks the form Dirty.
        gs_ClearForm()
        ' Set last, after the clearing above, so that opening the form never counts as an unsaved
        ' change.
        mblnDirty = Modified.Clean
    End Sub

    '--------------------------------------------------  Assets Register Form Control  ------------------------------------------------------ 
    '   Description : Populate the Asset Type lookup 
    Private Sub cboAssetType_DataCompleteBinding(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboAssetType.DataCompleteBinding
        With cboAssetType.frmLookUpDGV.dgvLookUp
            ' The code column is hidden, so the asset type lookup shows only its description.
            .Columns.Item("Fin_AR_AssetType_Code").Visible = False
            .Columns.Item("Description").HeaderText = "Description" : .Columns.Item("Description").Width = 150
        End With
    End Sub

    '   Description : On click of Asset Type lookup
    Private Sub cboAssetType_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAssetType.TextChanged
        mdiMain.ErrorProvider.Clear()
        ' With the filter option checked, the category lookups are disabled, so only the dirty
        ' flag is updated here.
        If chkFilterOption.Checked = False Then
            ' Blanking the lower lookups fires their own TextChanged handlers, so the clearing
            ' runs down to cboAssetItem and ends in gs_RefreshForm.
            cboMainCat.Text = "" : cboSubCat.Text = "" : cboAssetItem.Text = ""
            Call pclsMARAssetRegister.gf_MainCat(cboAssetType, cboMainCat)
            ' Only the next level is enabled; deeper levels stay disabled until their own parent
            ' has a value, e.g. choosing a type enables main category but leaves sub category and
            ' item off.
            If cboAssetType.Text.Trim = "" Then : cboMainCat.Enabled = False : cboSubCat.Enabled = False : cboAssetItem.Enabled = False : Else : cboMainCat.Enabled = True : cboSubCat.Enabled = False : cboAssetItem.Enabled = False : End If
        End If
        mblnDirty = Modified.Dirty
    End Sub

    '   Description : Populate the Main-Category lookup on the Assets Register Form
    Private Sub cboMainCat_DataCompleteBinding(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboMainCat.DataCompleteBinding
        With cboMainCat.frmLookUpDGV.dgvLookUp
            .Columns.Item("Fin_AR_MainCategory_Code").Visible = False
            .Columns.Item("RowNo").Visible = False
            .Columns.Item("Code").HeaderText = "Main Category Code" : .Columns.Item("Code").Width = 140
            .Columns.Item("Description").HeaderText = "Main Category" : .Columns.Item("Description").Width = 150
        End With
    End Sub

    '   Description : On click of Main-Category lookup on the Assets Register Form
    Private Sub cboMainCat_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMainCat.TextChanged
        mdiMain.ErrorProvider.Clear()
        If chkFilterOption.Checked = False Then
            cboSubCat.Text = "" : cboAssetItem.Text = ""
            ' Reloads the sub category list for the chosen main category after the lower lookups
            ' have been blanked.
            Call pclsMARAssetRegister.gf_SubCat(cboMainCat, cboSubCat)
            If cboMainCat.Text.Trim = "" Then : cboSubCat.Enabled = False : cboAssetItem.Enabled = False : Else : cboSubCat.Enabled = True : cboAssetItem.Enabled = False : End If
        End If
        mblnDirty = Modified.Dirty
    End Sub

    '   Description : On Binding of Sub-Cat lookup
    Private Sub cboSubCat_DataCompleteBinding(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboSubCat.DataCompleteBinding
        With cboSubCat.frmLookUpDGV.dgvLookUp
            .Columns.Item("Fin_AR_SubCategory_Code").Visible = False
            .Columns.Item("RowNo").Visible = False
            .Columns.Item("Code").HeaderText = "Sub Category Code" : .Columns.Item("Code").Width = 140
            .Columns.Item("Description").HeaderText = "Sub Category" : .Columns.Item("Description").Width = 150
        End With
    End Sub

    '   Description : On Click of the Sub-Cat lookup
    Private Sub cboSubCat_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSubCat.TextChanged
        mdiMain.ErrorProvider.Clear()
        If chkFilterOption.Checked = False Then
            cboAssetItem.Text = ""
            ' The item list is loaded from the sub category here; the same call is used with the
            ' filter option checked, where the category lookups are disabled.
            Call pclsTrxAREntry.gf_AssetItem(cboAssetItem, chkFilterOption, cboSubCat)
            If cboSubCat.Text.Trim = "" Then : cboAssetItem.Enabled = False : Else : cboAssetItem.Enabled = True : End If
        End If
        mblnDirty = Modified.Dirty
    End Sub

    '   Description : On Databinding of Code lookup (Finance Code) [Parent Lookup 3]
    Private Sub cboAssetItem_DataCompleteBinding(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboAssetItem.DataCompleteBinding
        With cboAssetItem.frmLookUpDGV.dgvLookUp
            .Columns.Item("Fin_AR_Item_Code").Visible = False
            .Columns.Item("RowNo").Visible = False
            .Columns.Item("Code").HeaderText = "Asset Item Code" : .Columns.Item("Code").Width = 140
            .Columns.Item("Description").HeaderText = "Asset Item" : .Columns.Item("Description").Width = 150
        End With
    End Sub
    '   Description : On Click of Code lookup (Finance Code) [Parent Lookup 3]
    Private Sub cboAssetItem_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAssetItem.TextChanged
        ' Any change of asset item, including blanking it during the cascade, refreshes the detail
        ' panel.
        Call gs_RefreshForm()
    End Sub

    '   Description : On databinding of the Period lookup
    Private Sub cboPeriod_DataCompleteBinding(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboPeriod.DataCompleteBinding
        Dim dtCboPeriod As DataGridView = cboPeriod.frmLookUpDGV.dgvLookUp
        dtCboPeriod.Columns.Item("FiscalMonth").HeaderText = "Period" : dtCboPeriod.Columns.Item("FiscalMonth").Width = 150
    End Sub
    '   Description : On Click of the period lookup 
    Private Sub cboPeriod_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPeriod.TextChanged
        ' Any change of period, including blanking it, refreshes the detail panel.
        Call gs_RefreshForm()
    End Sub

    '--------------------------------------------------  General Function  ------------------------------------------------------ 
    '   Description : Refresh form when finance code or period change
    Private Sub gs_RefreshForm()
        Dim sPeriod As String
        ' When blnDoubleClick is True, this method leaves blnFormLoad alone and skips
        ' gf_RetrieveRecord, so the caller keeps control of both.
        If blnDoubleClick = False Then blnFormLoad = True
        mdiMain.ErrorProvider.Clear()
        ' Four cases of item and period: the detail is cleared in every case; with only an item,
        ' the category lookups are also synced to it; data is loaded only when both are set.
        If cboAssetItem.Text.Trim = "" And cboPeriod.Text.Trim = "" Then
            Call gs_ClearFormDetail()
        ElseIf cboAssetItem.Text.Trim = "" And cboPeriod.Text.Trim <> "" Then
            Call gs_ClearFormDetail()
        ElseIf cboAssetItem.Text.Trim <> "" And cboPeriod.Text.Trim = "" Then
            Call gs_ClearFormDetail()
            Call pclsTrxAREquityComponent.gf_IntializeForm(cboAssetItem, chkFilterOption, cboAssetType, cboMainCat, cboSubCat)
        Else
            Call gs_ClearFormDetail()
            pnlData.Visible = True
            Call pclsTrxAREquityComponent.gf_IntializeForm(cboAssetItem, chkFilterOption, cboAssetType, cboMainCat, cboSubCat)

            ' In "YEAR" mode the historical adjustment controls always show; otherwise the period
            ' text is compared with "1", so they show only for the first fiscal month.
            If gTransactionYearType = "YEAR" Then Call gs_RefreshFormShowHistAdjControl() Else If cboPeriod.Text = "1" Then Call gs_RefreshFormShowHistAdjControl() ' show 'Historical Adjustment' when fiscal_month = 1
            sPeriod = cboPeriod.Text
            With pclsTrxAREquityComponent
                If blnDoubleClick = False Then Call .gf_RetrieveRecord(sFinCode, sPeriod, cboAssetItem)
                ' iDeleteDirty becomes 1 when sFinCode is non-empty after retrieval and 0
                ' otherwise, e.g. 0 for an item and period with no stored record.
                If sFinCode <> "" Then iDeleteDirty = 1 Else iDeleteDirty = 0
                ' Fills the tax rates, current amounts, historical adjustment fields and
                ' brought-forward and carried-forward fields for the chosen item and period.
                Call .gs_RetrieveRecordIncludeBalBF(cboAssetItem, sPeriod, txtPrevTaxRate, txtCurrentTaxRate, txtBFCurrent, txtCurrent, _
                txtHACarryingAmount, txtCFCarryAmount, txtBFCarryingAmount, txtHATaxRate, txtCFTaxRate, txtHALiabilities)
            End With
            ' Totals are computed only after every input box has been filled, so they use the
            ' retrieved values and not the zeros set by gs_ClearFormDetail.
            Call ps_ComputeTotal()
        End If
        If blnDoubleClick = False Then blnFormLoad = False
        ' Every refresh marks the form Dirty, even when the detail was only cleared.
        mblnDirty = Modified.Dirty
    End Sub

    Private Sub gs_RefreshFormShowHistAdjControl()
        ' Shows the historical adjustment controls that gs_ClearFormDetail hides, with their
        ' values left as that method set them or as retrieval filled them.
        lblHistoricalAdj.Visible = True
        txtHACarryingAmount.Visible = True
        txtHATaxRate.Visible = True
        lblHATaxRateSign.Visible = True
        txtHALiabilities.Visible = True
    End Sub

    '   Description : On Click of the FilterOption checkbox
    Private Sub chkFilterOption_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFilterOption.CheckedChanged
        mdiMain.ErrorProvider.Clear()
        ' Checked means direct item selection: the category lookups are locked and the full item
        ' lookup is loaded at once.
        If chkFilterOption.Checked = True Then
            cboAssetType.Enabled = False : cboMainCat.Enabled = False : cboSubCat.Enabled = False : cboAssetItem.Enabled = True
            Call pclsTrxAREntry.gf_AssetItem(cboAssetItem, chkFilterOption, cboSubCat)
        Else
            ' In each single-line If, the call and the Enabled = True both belong to the Then
            ' part; a level is reloaded and enabled only when its parent still has text, e.g. a
            ' kept type reloads main categories.
            cboAssetType.Enabled = True : If cboAssetType.Text.Trim <> "" Then Call pclsMARAssetRegister.gf_MainCat(cboAssetType, cboMainCat) : cboMainCat.Enabled = True Else : cboMainCat.Enabled = False
            If cboMainCat.Text.Trim <> "" Then Call pclsMARAssetRegister.gf_SubCat(cboMainCat, cboSubCat) : cboSubCat.Enabled = True Else : cboSubCat.Enabled = False
            If cboSubCat.Text.Trim <> "" Then Call pclsTrxAREntry.gf_AssetItem(cboAssetItem, chkFilterOption, cboSubCat) : cboAssetItem.Enabled = True Else : cboAssetItem.Enabled = False
        End If
        ' blnFormLoad is raised only around the detail clearing and lowered again before the form
        ' is marked Dirty.
        blnFormLoad = True
        ' The detail is cleared when either period or item is blank; when both are set, the loaded
        ' detail is kept.
        If cboPeriod.Text.Trim = "" Or cboAssetItem.Text.Trim = "" Then Call gs_ClearFormDetail()
        blnFormLoad = False
        mblnDirty = Modified.Dirty
    End Sub

    Private Sub gs_ClearForm()
        ' Resets the selection to its starting state, where only asset type is enabled and
        ' sFinCode no longer points at a stored record.
        sFinCode = "" : cboAssetType.Text = "" : cboAssetType.Enabled = True : cboMainCat.Text = "" : cboMainCat.Enabled = False : cboSubCat.Text = "" : cboSubCat.Enabled = False
        iDeleteDirty = 0
        ' Checking the filter option here fires chkFilterOption_CheckedChanged when its value
        ' changes, which locks the category lookups and loads the item lookup.
        cboAssetItem.Text = "" : cboAssetItem.Enabled = False : chkFilterOption.Checked = True
        Call gs_ClearFormDetail()
    End Sub

    Private Sub gs_ClearFormDetail()
        ' Amounts are reset to "0" rather than left empty, and the panel is hidden until
        ' gs_RefreshForm has both an item and a period.
        pnlData.Visible = False : txtPrevTaxRate.Text = "0" : txtCurrentTaxRate.Text = "0"
        lblHistoricalAdj.Visible = False
        txtHACarryingAmount.Visible = False : txtHACarryingAmount.Text = "0"
        txtHATaxRate.Visible = False : txtHATaxRate.Text = "0"
        lblHATaxRateSign.Visible = False
        txtHALiabilities.Visible = False : txtHALiabilities.Text = "0"
        txtBFCarryingAmount.Text = "0" : txtBFTaxRate.Text = "0" : txtBFLiabilities.Text = "0"
        txtCFCarryAmount.Text = "0" : txtCFTaxRate.Text = "0" : txtCFLiabilities.Text = "0"
        txtMovementTempDiff.Text = "0" : txtMovementLiabilities.Text = "0"
        txtBFCurrent.Text = "0" : txtCurrent.Text = "0" : txtCurIncomeCom.Text = "0" : txtIncomeComTaxRate.Text = "0" : txtIncomeComLiabilities.Text = "0" : txtIncomeComTaxRateDiff.Text = "0" ' income charged directly to comprehensive income
        txtChgTaxRate.Text = "0" : txtEquityComTempDiff.Text = "0" : txtEquityComLiabilities.Text = "0"
    End Sub

    '--------------------------------------------------  DatagridView Summary  ------------------------------------------------------ 
    Private Sub dgvSummary_labelAdd() Handles dgvSummary.labelAdd_Click
        ' blnFormLoad is raised while the reset and re-initialisation below run.
        blnFormLoad = True
        With pclsTrxAREquityComponent
            ' The form-wide clear runs first, then this form's own clear, then the same
            ' initialisation as Load, so "add" leaves the form as it was just after opening.
            Call .gf_ClearFormVer2(Me)
            Call gs_ClearForm()
            Call .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboAssetType, _
            mdiMain.ErrorProvider, mdiMain.InfoProvider, txtIncomeComTaxRateDiff, txtChgTaxRate, txtStatutoryTaxRate)
        End With
        blnFormLoad = False
        If gTransactionYearType = "YEAR" Then cboAssetType.Focus() Else cboPeriod.Focus()
        ' Marked Clean after the reset, since the handlers fired by it mark the form Dirty.
        mblnDirty = Modified.Clean
        tabInfomation.SelectTab("tabpDetails")
    End Sub
    Private Sub dgvSummary_DoubleClick() Handles dgvSummary.DGV_Ext_CellDoubleClick
        ' An empty summary grid makes the double-click do nothing.
        If dgvSummary.dgvData.RowCount <= 0 Then Exit Sub
        ' The key of the clicked row is kept in sFinCode, and its row index in iCurRow, before the
        ' record is loaded.
        sFinCode = dgvSummary.dgvData.CurrentRow.Cells("Fin_AR_EquityComponents_Code").Value
        iCurRow = dgvSummary.dgvData.CurrentRow.Index
        blnFormLoad = True

        ' The record is loaded while blnFormLoad is True, and the flag is lowered right after.
        Call RetrieveFormData()

        blnFormLoad = False
        tabInfomation.SelectTab("tabpDetails")
        If gTransactionYearType = "YEAR" Then cboAssetType.Focus() Else cboPeriod.Focus()
        ' The summary filter text is kept in lFilter only when it is neither empty nor the dotted
        ' text.
        If dgvSummary.lblFilter.Text <> "" Then If dgvSummary.lblFilter.Text <> ".........." Then lFilter = dgvSummary.lblFilter.Text
        ' Set to 1, as gs_RefreshForm does when sFinCode is set, since this record came from the
        ' summary grid.
        iDeleteDirty = 1
        ' Loading a record is not an edit, so the form is marked Clean after the handlers fired by
        ' the load.
        mblnDirty = Modified.Clean
    End Sub
    Private Sub tabpDetails_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabpDetails.Leave
        ' Skipped while the form is closing, because FormClosing has already asked about saving.
        If iClickTime = 1 Then Exit Sub
        ' The prompt appears only when focus moved to the tab control itself, i.e. the user
        ' clicked a tab header.
        If tabInfomation.Focused Then
            Dim dlgResult As DialogResult = gf_CloseForm(mblnDirty)
            If dlgResult = DialogResult.Yes Then
                ' Yes saves through the save-and-new toolbar action.
                Call tlbBsForm_ToolBarbtnSaveNNew_Click()
            ElseIf dlgResult <> DialogResult.Cancel Then
                ' Any answer other than Yes or Cancel throws the edits away and resets the form
                ' the same way dgvSummary_labelAdd does.
                blnFormLoad = True

                With pclsTrxAREquityComponent
                    Call .gf_ClearFormVer2(Me)
                    Call gs_ClearForm()
                    Call .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboAssetType, _
                    mdiMain.ErrorProvider, mdiMain.InfoProvider, txtIncomeComTaxRateDiff, txtChgTaxRate, txtStatutoryTaxRate)
                End With
                blnFormLoad = False
                ' Clean once the record was discarded and the form reset; a failed save keeps it
                ' pending.
                mblnDirty = Modified.Clean
            End If
        End If
    End Sub
End Class
