' Edits, for one period and CA item, four amounts (principle and interest suspense, each split
' into qualifying and non-qualifying) and shows their totals. Stored entries are listed in a
' summary grid. A double-click or the up/down buttons load one into the details tab through
' RetrieveFormData, and choosing a period and CA item looks up any stored entry for that pair
' through gs_RefreshForm. The CA item is reached through the asset type, main category, sub
' category and asset item cascade, or straight from the asset item when chkFilterOption is
' checked. Shared flags coordinate the handlers: blnFormLoad mutes edit tracking, blnDoubleClick
' blocks nested lookups, and mblnDirty drives the save prompts.
Imports FMergeUtilities.clsControl
Imports DrateTix

Public Class Trx_AR_HirePurchase
    ''' <summary>
    ''' Loads, validates, saves and deletes the entry and fills the period and summary controls;
    ''' every persistence step in this form goes through it.
    ''' </summary>
    Dim pclsTrxARHirePurchase As New clsTrxARHirePurchase
    ''' <summary>
    ''' Supplies the main and sub category lists from the selected parent combo.
    ''' </summary>
    Dim pclsMARAssetRegister As New clsMARAssetRegister
    ''' <summary>
    ''' Supplies the asset item list, fed the sub category and the filter option.
    ''' </summary>
    Dim pclsMARCAItem As New clsMARCAItem
    ''' <summary>
    ''' Supplies the CA item list for the selected asset item.
    ''' </summary>
    Dim pclsTrxARCAEntry As New clsTrxARCAEntry

    ''' <summary>
    ''' Clean or Dirty; the close, tab-leave and navigate prompts all receive it. Most control
    ''' handlers set it Dirty even for programmatic changes, so routines that fill the form set it
    ''' back to Clean afterwards.
    ''' </summary>
    Dim mblnDirty As clsData.Modified
    ''' <summary>
    ''' Code of the entry being edited; empty means a new entry. It is the key passed to save and
    ''' delete.
    ''' </summary>
    Dim sFinCode As String = ""
    ''' <summary>
    ''' Index of the summary grid row last loaded, the starting point for NavigateUp and
    ''' NavigateDown.
    ''' </summary>
    Dim iCurRow As Integer
    ''' <summary>
    ''' Set to 1 while a close is being handled so tabpDetails_Leave skips its own prompt; reset to
    ''' 0 whenever the close is cancelled.
    ''' </summary>
    Dim iClickTime As Integer
    ''' <summary>
    ''' 1 once a stored entry is loaded, 0 for a new one; handed to gf_DeleteInfo when deleting.
    ''' </summary>
    Dim iDeleteDirty As Integer
    Dim numPrePeriodAA As Double = 0
    ''' <summary>
    ''' While True, DataTextChanged neither marks the form dirty nor recomputes totals. It is set
    ''' around every programmatic fill or clear, and it starts True so events raised before Load
    ''' finishes are ignored.
    ''' </summary>
    Dim blnFormLoad As Boolean = True
    ''' <summary>
    ''' True while RetrieveFormData runs, and from construction until Load ends; gs_RefreshForm then
    ''' skips its lookup and leaves blnFormLoad alone.
    ''' </summary>
    Dim blnDoubleClick As Boolean = True
    Dim dsData As New DataGridView
    ''' <summary>
    ''' Summary grid filter text, kept so it can be reapplied when returning to the summary tab;
    ''' ".........." counts as no filter.
    ''' </summary>
    Dim lFilter As String
    ''' <summary>
    ''' The summary grid's DataTable, taken when lFilter is reapplied.
    ''' </summary>
    Dim dtTable As DataTable

#Region "Form Events"

    Private Sub Trx_AR_HirePurchase_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        iClickTime = 1
        ' Yes runs the same security, validation and save chain as the toolbar, and any failure
        ' cancels the close so the edits survive. Cancel also stops the close, and any other
        ' answer lets it proceed. iClickTime stays 1 during closing so leaving the details tab
        ' raises no second prompt.
        Select Case gf_CloseForm2(Me, mblnDirty)
            Case MsgBoxResult.Yes
                If pclsTrxARHirePurchase.gf_ValidateUserSecurities(True) = True Then
                    If pclsTrxARHirePurchase.gf_Validate(mdiMain.ErrorProvider, sFinCode, chkFilterOption, cboPeriod, cboAssetType, cboMainCat, cboSubCat, cboAssetItem, cboCAItem, txtPrincipleQualifying) Then
                        If pclsTrxARHirePurchase.gf_SaveRecord(sFinCode, cboPeriod, cboCAItem, txtPrincipleQualifying, txtPrincipleNonQualifying, txtInterestSuspenseQuali, txtInterestSuspenseNonQuali, Me.Name) Then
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
            Case MsgBoxResult.Cancel
                iClickTime = 0
                e.Cancel = True
        End Select
    End Sub

    Private Sub Trx_AR_HirePurchase_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        'Set the Maxlength
        pclsTrxARHirePurchase.gf_SetMaxlengthVer2(Me, "Trx_AR_HPEntry_Main", Nothing)

        ' Runs while blnFormLoad and blnDoubleClick are still True from their declarations, so
        ' text changes raised as the combos fill neither count as edits nor start lookups. Only
        ' afterwards are both flags cleared and the form marked Clean, overriding the Dirty set by
        ' those handlers.
        pclsTrxARHirePurchase.gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboAssetType)
        ' When gTransactionYearType is "YEAR" focus starts at the asset type, otherwise at the
        ' period; every reset below repeats this rule.
        If gTransactionYearType = "YEAR" Then
            cboAssetType.Focus()
        Else
            cboPeriod.Focus()
        End If
        blnFormLoad = False
        blnDoubleClick = False
        mblnDirty = clsData.Modified.Clean
        ' The detail panel stays hidden until both a period and a CA item are chosen.
        pnlData.Visible = False
    End Sub

    Private Sub Trx_AR_HirePurchase_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Runs after Load has completed, so a user without view rights for "MultiTranx" sees the
        ' form close right after it opens.
        If clsData.gf_ValidateAllowViewForm("MultiTranx", UserGroupId, False) = False Then
            Me.Close()
        End If
    End Sub

#End Region

#Region "Control Events"

    ''' <summary>
    ''' Hides the key column and sets captions in the lookup grid; the column names must match those
    ''' the asset type lookup returns.
    ''' </summary>
    Private Sub cboAssetType_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboAssetType.DataCompleteBinding
        With cboAssetType.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_AssetType_Code").Visible = False
            .Columns("Description").HeaderText = "Description"
            .Columns("Description").Width = 150
        End With
    End Sub

    ''' <summary>
    ''' In cascade mode a new asset type invalidates every level below. The lower combos are
    ''' blanked, the main category list is reloaded, and only main category is enabled, so each
    ''' level must be picked again in order. With chkFilterOption checked, the lower levels are left
    ''' alone because the asset item is chosen directly.
    ''' </summary>
    Private Sub cboAssetType_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboAssetType.TextChanged
        mdiMain.ErrorProvider.Clear()
        If Not chkFilterOption.Checked Then
            cboMainCat.Text = ""
            cboSubCat.Text = ""
            cboAssetItem.Text = ""
            ' If the CA item text was not already empty, blanking it raises its TextChanged, which
            ' runs gs_RefreshForm and hides the detail panel.
            cboCAItem.Text = ""
            pclsMARAssetRegister.gf_MainCat(cboAssetType, cboMainCat)
            If cboAssetType.Text.Trim = "" Then
                cboMainCat.Enabled = False
                cboSubCat.Enabled = False
                cboAssetItem.Enabled = False
                cboCAItem.Enabled = False
            Else
                cboMainCat.Enabled = True
                cboSubCat.Enabled = False
                cboAssetItem.Enabled = False
                cboCAItem.Enabled = False
            End If

        End If
        mblnDirty = clsData.Modified.Dirty
    End Sub

    ''' <summary>
    ''' Same layout rule as the asset type lookup, also hiding the RowNo column; the lower levels
    ''' below repeat it.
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
    ''' Same pattern one level down. It clears sub category, asset item and CA item, reloads sub
    ''' categories, and enables only sub category when a main category is present.
    ''' </summary>
    Private Sub cboMainCat_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMainCat.TextChanged
        mdiMain.ErrorProvider.Clear()
        If Not chkFilterOption.Checked Then
            cboSubCat.Text = ""
            cboAssetItem.Text = ""
            cboCAItem.Text = ""
            pclsMARAssetRegister.gf_SubCat(cboMainCat, cboSubCat)
            If cboMainCat.Text.Trim = "" Then
                cboSubCat.Enabled = False
                cboAssetItem.Enabled = False
                cboCAItem.Enabled = False
            Else
                cboSubCat.Enabled = True
                cboAssetItem.Enabled = False
                cboCAItem.Enabled = False
            End If
        End If
        mblnDirty = clsData.Modified.Dirty
    End Sub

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
    ''' Blanks asset item and CA item and reloads asset items for the sub category; asset item
    ''' becomes selectable only once a sub category is chosen.
    ''' </summary>
    Private Sub cboSubCat_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSubCat.TextChanged
        mdiMain.ErrorProvider.Clear()
        If Not chkFilterOption.Checked Then
            cboAssetItem.Text = ""
            cboCAItem.Text = ""
            pclsMARCAItem.gf_AssetItemNotFL(cboAssetItem, chkFilterOption, cboSubCat)
            If cboSubCat.Text.Trim = "" Then
                cboAssetItem.Enabled = False
                cboCAItem.Enabled = False
            Else
                cboAssetItem.Enabled = True
                cboCAItem.Enabled = False
            End If

        End If
        mblnDirty = clsData.Modified.Dirty
    End Sub

    Private Sub cboAssetItem_DataCompleteBinding(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboAssetItem.DataCompleteBinding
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
    ''' Unlike the levels above, this runs whatever the filter option. The CA item is always blanked
    ''' and its list reloaded for the new asset item, and pclsMARCAItem.gf_IntializeForm receives
    ''' the asset type and category combos along with the filter option. CA item is enabled only
    ''' when an asset item is chosen.
    ''' </summary>
    Private Sub cboAssetItem_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboAssetItem.TextChanged
        mdiMain.ErrorProvider.Clear()
        cboCAItem.Text = ""
        pclsTrxARCAEntry.gf_CAItem(cboCAItem, cboAssetItem)
        pclsMARCAItem.gf_IntializeForm(cboAssetItem, chkFilterOption, cboAssetType, cboMainCat, cboSubCat)
        If cboAssetItem.Text.Trim = "" Then
            cboCAItem.Enabled = False
        Else
            cboCAItem.Enabled = True
        End If
        mblnDirty = clsData.Modified.Dirty
    End Sub

    Private Sub cboCAItem_DataCompleteBinding(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboCAItem.DataCompleteBinding
        With cboCAItem.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_CAItem_Code").Visible = False
            .Columns("RowNo").Visible = False
            .Columns("Code").HeaderText = "CA Item Code"
            .Columns("Code").Width = 140
            .Columns("Description").HeaderText = "CA Item"
            .Columns("Description").Width = 150
        End With
    End Sub

    ''' <summary>
    ''' A CA item or period change can switch to another stored entry or to a new one, so both reset
    ''' the detail area through gs_RefreshForm.
    ''' </summary>
    Private Sub cboCAItem_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCAItem.TextChanged
        gs_RefreshForm()
    End Sub

    Private Sub cboPeriod_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboPeriod.DataCompleteBinding
        With Me.cboPeriod.frmLookUpDGV.dgvLookUp
            .Columns("FiscalMonth").HeaderText = "Period"
            .Columns("FiscalMonth").Width = 150
        End With
    End Sub

    Private Sub cboPeriod_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPeriod.TextChanged
        gs_RefreshForm()
    End Sub

    ''' <summary>
    ''' Shows the detail panel only when both a period and a CA item are chosen, clearing it either
    ''' way. Outside a load, it first looks up the entry for that pair. A non-empty sFinCode
    ''' afterwards leads to the full load, and a successful load sets iDeleteDirty to 1. Example:
    ''' with both chosen and no stored entry, the amounts stay 0, the totals compute to 0, and
    ''' delete sees a new entry.
    ''' </summary>
    Private Sub gs_RefreshForm()
        ' blnFormLoad is raised only when this call owns it, so a caller's True is not cleared
        ' midway through RetrieveFormData.
        If blnDoubleClick = False Then
            blnFormLoad = True
        End If
        mdiMain.ErrorProvider.Clear()
        If cboCAItem.Text.Trim <> "" And cboPeriod.Text.Trim <> "" Then
            gs_ClearFormDetail()
            pnlData.Visible = True
            ' Skipped while RetrieveFormData runs, so the combo changes it makes do not start a
            ' second lookup.
            If blnDoubleClick = False Then
                Dim lngtemp As String = Me.cboPeriod.Text
                ' Takes the period as text, while the full load below takes the cboPeriod control
                ' itself.
                pclsTrxARHirePurchase.gf_RetrieveRecord(sFinCode, lngtemp, cboCAItem)
                iDeleteDirty = 0
                If sFinCode <> "" Then
                    If pclsTrxARHirePurchase.gf_RetrieveRecord(sFinCode, cboPeriod, cboAssetType, cboMainCat, cboSubCat, cboAssetItem, chkFilterOption, cboCAItem, txtPrincipleQualifying, txtPrincipleNonQualifying, txtInterestSuspenseQuali, txtInterestSuspenseNonQuali) Then
                        iDeleteDirty = 1
                    End If
                End If
                ps_ComputeTotal()
            End If
        Else
            gs_ClearFormDetail()
        End If
        If blnDoubleClick = False Then
            blnFormLoad = False
        End If
        ' Any refresh, even one that only clears, marks the form Dirty.
        mblnDirty = clsData.Modified.Dirty
    End Sub

    ''' <summary>
    ''' Checked bypasses and disables the category levels, loads the asset item list directly, and
    ''' enables CA item only if an asset item is already chosen. Unchecked re-enables each level,
    ''' and reloads its list, only when the level above has text, so an empty asset type leaves
    ''' every lower level disabled.
    ''' </summary>
    Private Sub chkFilterOption_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFilterOption.CheckedChanged
        mdiMain.ErrorProvider.Clear()
        If chkFilterOption.Checked = True Then
            cboAssetType.Enabled = False
            cboMainCat.Enabled = False
            cboSubCat.Enabled = False
            cboAssetItem.Enabled = True
            pclsMARCAItem.gf_AssetItemNotFL(cboAssetItem, chkFilterOption, cboSubCat)
            If cboAssetItem.Text.Trim <> "" Then
                pclsTrxARCAEntry.gf_CAItem(cboCAItem, cboAssetItem)
                cboCAItem.Enabled = True
            Else
                cboCAItem.Enabled = False
            End If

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

            If cboAssetItem.Text.Trim <> "" Then
                pclsTrxARCAEntry.gf_CAItem(cboCAItem, cboAssetItem)
                cboCAItem.Enabled = True
            Else
                cboCAItem.Enabled = False
            End If
        End If
        ' Detail is cleared only when the period and CA item pair is incomplete; blnFormLoad keeps
        ' the zeroing from counting as an edit.
        blnFormLoad = True
        If cboPeriod.Text.Trim = "" Or cboCAItem.Text.Trim = "" Then
            gs_ClearFormDetail()
        End If
        blnFormLoad = False
        mblnDirty = clsData.Modified.Dirty
    End Sub

#End Region

#Region "Private Functions"


    ''' <summary>
    ''' Returns the form to a blank new entry: sFinCode is empty so the next save creates a record,
    ''' iDeleteDirty is 0, and the cascade is blanked. Callers wrap this in blnFormLoad True because
    ''' the blanked combos and zeroed amounts raise change events.
    ''' </summary>
    Private Sub gs_ClearForm()
        sFinCode = ""
        iDeleteDirty = 0
        cboAssetType.Text = ""
        cboAssetType.Enabled = True
        cboMainCat.Text = ""
        cboMainCat.Enabled = False
        cboSubCat.Text = ""
        cboSubCat.Enabled = False
        cboAssetItem.Text = ""
        cboAssetItem.Enabled = False
        ' Setting Checked raises CheckedChanged only if it was False, and that handler then
        ' disables asset type, main and sub category again after they were set above.
        chkFilterOption.Checked = True
        cboCAItem.Text = ""
        cboCAItem.Enabled = False
        gs_ClearFormDetail()
    End Sub

    ''' <summary>
    ''' Zeros all nine amount boxes, inputs and totals alike, and hides the panel; callers hold
    ''' blnFormLoad True when these changes must not count as edits.
    ''' </summary>
    Private Sub gs_ClearFormDetail()
        pnlData.Visible = False
        txtPrincipleQualifying.Text = "0"
        txtPrincipleNonQualifying.Text = "0"
        txtPrincipleTotal.Text = "0"
        txtInterestSuspenseQuali.Text = "0"
        txtInterestSuspenseNonQuali.Text = "0"
        txtInterestSuspenseTotal.Text = "0"
        txtTotalQualifying.Text = "0"
        txtTotalNonQualifying.Text = "0"
        txtTotal.Text = "0"
    End Sub

#End Region

#Region "datagridview Events"
    ''' <summary>
    ''' Starts a new entry from the summary grid's add label. It resets every control, reinitialises
    ''' the period and summary, marks the form Clean and switches to the details tab.
    ''' </summary>
    Private Sub dgvSummary_labelAdd() Handles dgvSummary.labelAdd_Click
        blnFormLoad = True
        'Clear Form for NEW
        pclsTrxARHirePurchase.gf_ClearFormVer2(Me)
        gs_ClearForm()
        pclsTrxARHirePurchase.gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboAssetType)
        blnFormLoad = False
        If gTransactionYearType = "YEAR" Then
            cboAssetType.Focus()
        Else
            cboPeriod.Focus()
        End If
        mblnDirty = clsData.Modified.Clean
        tabInfomation.SelectTab("tabpDetails")
    End Sub

    Private Sub dgvSummary_DoubleClick() Handles dgvSummary.DGV_Ext_CellDoubleClick
        If dgvSummary.dgvData.RowCount <= 0 Then Exit Sub

        ' The row index is kept in iCurRow so up/down navigation continues from the double-clicked
        ' row.
        sFinCode = dgvSummary.dgvData.CurrentRow.Cells("Fin_AR_HPEntry_Code").Value
        iCurRow = dgvSummary.dgvData.CurrentRow.Index
        blnFormLoad = True
        RetrieveFormData()
        blnFormLoad = False
        tabInfomation.SelectTab("tabpDetails")

        If gTransactionYearType = "YEAR" Then
            cboAssetType.Focus()
        Else
            cboPeriod.Focus()
        End If
        ' The filter label is remembered unless it is empty or the placeholder "..........", so
        ' TabInfomation_Click can reapply it.
        If dgvSummary.lblFilter.Text <> "" Then
            If dgvSummary.lblFilter.Text <> ".........." Then
                lFilter = dgvSummary.lblFilter.Text
            End If
        End If
        ' Set to 1 and Clean whether or not RetrieveFormData found the record.
        iDeleteDirty = 1
        mblnDirty = clsData.Modified.Clean
    End Sub

#End Region

    Private Sub tabpDetails_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabpDetails.Leave
        ' A close in progress has already prompted, so leaving the tab then raises no second
        ' prompt.
        If iClickTime = 1 Then
            Exit Sub
        End If
        ' Prompts only when the tab strip itself has focus. Yes saves through Save and New; Cancel
        ' keeps the edits; any other answer discards the entry and resets the form.
        If tabInfomation.Focused Then
            Select Case gf_CloseForm(mblnDirty)
                Case MsgBoxResult.Yes
                    tlbBsForm_ToolBarbtnSaveNNew_Click()
                Case MsgBoxResult.Cancel
                Case Else
                    blnFormLoad = True
                    pclsTrxARHirePurchase.gf_ClearFormVer2(Me)
                    gs_ClearForm()
                    pclsTrxARHirePurchase.gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboAssetType)
                    blnFormLoad = False
                    mblnDirty = clsData.Modified.Clean
            End Select
        End If
    End Sub

    Private Sub TabInfomation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabInfomation.Click
        Dim intCol As Integer
        ' Selecting the first tab while edits are unsaved sends the user back to tabpDetails.
        ' Otherwise the details reset to a new entry and the saved filter is reapplied to the
        ' summary grid.
        If tabInfomation.SelectedIndex = 0 Then
            If mblnDirty <> clsData.Modified.Clean Then
                tabInfomation.SelectTab("tabpDetails")
                Exit Sub
            End If
            blnFormLoad = True
            pclsTrxARHirePurchase.gf_ClearFormVer2(Me)
            gs_ClearForm()
            pclsTrxARHirePurchase.gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboAssetType)
            blnFormLoad = False
            mdiMain.ErrorProvider.Clear()
            mblnDirty = clsData.Modified.Clean
            iDeleteDirty = 0

            ' Nothing to reapply when no filter was saved or it is the placeholder.
            If lFilter = "" Or lFilter = ".........." Then Exit Sub

            dtTable = dgvSummary.dgvData.DataSource
            ' Tries columns from the second to the next-to-last. Each string column in turn
            ' replaces the RowFilter with a Like '%text%' match, with single quotes doubled, so
            ' A'B becomes Like '%A''B%'. The loop stops at the first column with a set MaxLength
            ' whose view still has rows; if none does, the last string column's filter stays on
            ' the view.
            For intCol = 1 To dtTable.Columns.Count - 2
                If dtTable.Columns.Item(intCol).DataType.Equals(GetType(System.String)) Then
                    dtTable.DefaultView.RowFilter = "" & dtTable.Columns.Item(intCol).ColumnName & " Like '%" & lFilter.Replace("'", "''") & "%'"
                End If
                If dtTable.Columns.Item(intCol).MaxLength > 0 Then
                    If dtTable.DefaultView.Count > 0 Then
                        dgvSummary.dgvData.DataSource = dtTable
                        Exit Sub
                    End If
                End If
            Next
        Else
            ' Going to the details tab: focus follows the year type rule, the form is marked
            ' Clean, and the current filter label is saved unless it is the placeholder.
            If gTransactionYearType = "YEAR" Then
                cboAssetType.Focus()
            Else
                cboPeriod.Focus()
            End If
            mblnDirty = clsData.Modified.Clean
            If dgvSummary.lblFilter.Text = ".........." Then Exit Sub
            lFilter = dgvSummary.lblFilter.Text
        End If
    End Sub

#Region "Toolbar Events"
    ''' <summary>
    ''' Security check, validation and save must all pass before closing; any failure keeps the form
    ''' open with its edits. Marking Clean before Close lets FormClosing see no pending changes.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNClose_Click() Handles tlbBsForm.ToolBarbtnSaveNClose_Click
        If pclsTrxARHirePurchase.gf_ValidateUserSecurities(True) = True Then
            If pclsTrxARHirePurchase.gf_Validate(mdiMain.ErrorProvider, sFinCode, chkFilterOption, cboPeriod, cboAssetType, cboMainCat, cboSubCat, cboAssetItem, cboCAItem, txtPrincipleQualifying) = True Then

                If pclsTrxARHirePurchase.gf_SaveRecord(sFinCode, cboPeriod, cboCAItem, txtPrincipleQualifying, txtPrincipleNonQualifying, txtInterestSuspenseQuali, txtInterestSuspenseNonQuali, Me.Name) Then
                    mblnDirty = clsData.Modified.Clean
                    Me.Close()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same chain as Save and Close, but on success the form resets for a new entry instead of
    ''' closing. Here gf_IntializeForm runs after blnFormLoad is cleared, unlike the other reset
    ''' paths.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNNew_Click() Handles tlbBsForm.ToolBarbtnSaveNNew_Click
        If pclsTrxARHirePurchase.gf_ValidateUserSecurities(True) = True Then
            If pclsTrxARHirePurchase.gf_Validate(mdiMain.ErrorProvider, sFinCode, chkFilterOption, cboPeriod, cboAssetType, cboMainCat, cboSubCat, cboAssetItem, cboCAItem, txtPrincipleQualifying) = True Then

                If pclsTrxARHirePurchase.gf_SaveRecord(sFinCode, cboPeriod, cboCAItem, txtPrincipleQualifying, txtPrincipleNonQualifying, txtInterestSuspenseQuali, txtInterestSuspenseNonQuali, Me.Name) = True Then
                    blnFormLoad = True
                    pclsTrxARHirePurchase.gf_ClearFormVer2(Me)
                    gs_ClearForm()
                    blnFormLoad = False
                    pclsTrxARHirePurchase.gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboAssetType)
                    mblnDirty = clsData.Modified.Clean
                    If gTransactionYearType = "YEAR" Then
                        cboAssetType.Focus()
                    Else
                        cboPeriod.Focus()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Passes False to the security check, unlike the save paths. iDeleteDirty tells gf_DeleteInfo
    ''' whether a stored entry is loaded. After a delete the form is reset and the summary tab is
    ''' shown.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnDelete_Click() Handles tlbBsForm.ToolBarbtnDelete_Click
        If pclsTrxARHirePurchase.gf_ValidateUserSecurities(False) = True Then
            If gf_DeleteInfo(iDeleteDirty, False) = MsgBoxResult.Yes Then
                If pclsTrxARHirePurchase.gf_DeleteRecord(sFinCode, True, Me.Name) Then
                    blnFormLoad = True
                    pclsTrxARHirePurchase.gf_ClearFormVer2(Me)
                    gs_ClearForm()
                    blnFormLoad = False
                    pclsTrxARHirePurchase.gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboAssetType)
                    mblnDirty = clsData.Modified.Clean
                    tabInfomation.SelectTab("tabpSummary")

                    If gTransactionYearType = "YEAR" Then
                        cboAssetType.Focus()
                    Else
                        cboPeriod.Focus()
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub tlbBsForm_ToolBarbtnClose_Click() Handles tlbBsForm.ToolBarbtnClose_Click
        ' Suppresses the tab-leave prompt while the close prompt is open. The form is marked clean
        ' afterwards only when the edits are dropped.
        iClickTime = 1
        ' Yes goes through Save and Close, so a failed save leaves the form open with iClickTime
        ' back at 0.
        Select Case gf_CloseForm(Me, mblnDirty)
            Case MsgBoxResult.Yes
                tlbBsForm_ToolBarbtnSaveNClose_Click()
            Case MsgBoxResult.No
                mblnDirty = clsData.Modified.Clean
        End Select
        iClickTime = 0
    End Sub

    ''' <summary>
    ''' Yes saves first and moves only if security, validation and save all pass, resetting the form
    ''' before NavigateDown loads the next row. Any other answer moves without saving. blnFormLoad
    ''' stays True across the load so filled values are not counted as edits.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnDown_Click() Handles tlbBsForm.ToolBarbtnDown_Click
        Select Case gf_NavigateRecord(mblnDirty)
            Case MsgBoxResult.Yes
                If pclsTrxARHirePurchase.gf_ValidateUserSecurities(True) = True Then
                    If pclsTrxARHirePurchase.gf_Validate(mdiMain.ErrorProvider, sFinCode, chkFilterOption, cboPeriod, cboAssetType, cboMainCat, cboSubCat, cboAssetItem, cboCAItem, txtPrincipleQualifying) Then
                        If pclsTrxARHirePurchase.gf_SaveRecord(sFinCode, cboPeriod, cboCAItem, txtPrincipleQualifying, txtPrincipleNonQualifying, txtInterestSuspenseQuali, txtInterestSuspenseNonQuali, Me.Name) Then
                            'Clear Form
                            blnFormLoad = True
                            pclsTrxARHirePurchase.gf_ClearFormVer2(Me)
                            gs_ClearForm()
                            pclsTrxARHirePurchase.gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboAssetType)
                            NavigateDown()
                            blnFormLoad = False
                            If gTransactionYearType = "YEAR" Then
                                cboAssetType.Focus()
                            Else
                                cboPeriod.Focus()
                            End If
                        End If
                    End If
                End If
            Case Else
                blnFormLoad = True
                NavigateDown()
                blnFormLoad = False
                If gTransactionYearType = "YEAR" Then
                    cboAssetType.Focus()
                Else
                    cboPeriod.Focus()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Mirror of the down button, moving one row up through NavigateUp.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnUp_Click() Handles tlbBsForm.ToolBarbtnUp_Click
        Select Case gf_NavigateRecord(mblnDirty)
            Case MsgBoxResult.Yes
                If pclsTrxARHirePurchase.gf_ValidateUserSecurities(True) = True Then
                    If pclsTrxARHirePurchase.gf_Validate(mdiMain.ErrorProvider, sFinCode, chkFilterOption, cboPeriod, cboAssetType, cboMainCat, cboSubCat, cboAssetItem, cboCAItem, txtPrincipleQualifying) Then
                        If pclsTrxARHirePurchase.gf_SaveRecord(sFinCode, cboPeriod, cboCAItem, txtPrincipleQualifying, txtPrincipleNonQualifying, txtInterestSuspenseQuali, txtInterestSuspenseNonQuali, Me.Name) Then
                            'Clear Form
                            blnFormLoad = True
                            pclsTrxARHirePurchase.gf_ClearFormVer2(Me)
                            gs_ClearForm()
                            pclsTrxARHirePurchase.gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboAssetType)
                            NavigateUp()
                            blnFormLoad = False
                            If gTransactionYearType = "YEAR" Then
                                cboAssetType.Focus()
                            Else
                                cboPeriod.Focus()
                            End If
                        End If
                    End If
                End If
            Case Else
                blnFormLoad = True
                NavigateUp()
                blnFormLoad = False
                If gTransactionYearType = "YEAR" Then
                    cboAssetType.Focus()
                Else
                    cboPeriod.Focus()
                End If
        End Select
    End Sub

#End Region

    Private Sub NavigateUp()
        Dim sOldFinCode As String = sFinCode
        Try
            ' iCurRow changes only after the record loads without an exception. A reported
            ' exception leaves iCurRow and sFinCode unchanged.
            If iCurRow > 0 Then
                sFinCode = Me.dgvSummary.dgvData.Rows(iCurRow - 1).Cells("Fin_AR_HPEntry_Code").Value
                Call RetrieveFormData()
                mblnDirty = clsData.Modified.Clean
                iCurRow = iCurRow - 1
            End If
        Catch ex As Exception
            ' blnDoubleClick is reset here because an exception inside RetrieveFormData skips its
            ' own reset, which would otherwise block every later gs_RefreshForm lookup.
            sFinCode = sOldFinCode
            blnDoubleClick = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Moves only while a next row exists. With 5 rows and iCurRow 4, the bound is 4 and nothing
    ''' happens. As in NavigateUp, iCurRow advances only after a load with no exception.
    ''' </summary>
    Private Sub NavigateDown()
        Dim sOldFinCode As String = sFinCode
        Try
            If iCurRow < Me.dgvSummary.dgvData.Rows.Count - 1 Then
                sFinCode = Me.dgvSummary.dgvData.Rows(iCurRow + 1).Cells("Fin_AR_HPEntry_Code").Value
                Call RetrieveFormData()
                mblnDirty = clsData.Modified.Clean
                iCurRow = iCurRow + 1
            End If
        Catch ex As Exception
            sFinCode = sOldFinCode
            blnDoubleClick = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Holds blnDoubleClick True for the whole load so the combo changes made by gf_RetrieveRecord
    ''' do not trigger gs_RefreshForm lookups. On success the totals are recomputed and the entry is
    ''' marked as stored for delete.
    ''' </summary>
    Private Sub RetrieveFormData()
        blnDoubleClick = True
        If pclsTrxARHirePurchase.gf_RetrieveRecord(sFinCode, cboPeriod, cboAssetType, cboMainCat, cboSubCat, cboAssetItem, chkFilterOption, cboCAItem, txtPrincipleQualifying, txtPrincipleNonQualifying, txtInterestSuspenseQuali, txtInterestSuspenseNonQuali) = True Then
            ps_ComputeTotal()
            iDeleteDirty = 1
        End If
        blnDoubleClick = False
    End Sub
    ''' <summary>
    ''' Handles only the four input boxes, since the totals are outputs. When blnFormLoad does not
    ''' mute it, each change marks the form Dirty and recomputes all totals.
    ''' </summary>
    Private Sub DataTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPrincipleQualifying.TextChanged, txtPrincipleNonQualifying.TextChanged, txtInterestSuspenseQuali.TextChanged, txtInterestSuspenseNonQuali.TextChanged
        If blnFormLoad = False Then
            mblnDirty = clsData.Modified.Dirty
            mdiMain.ErrorProvider.Clear()
            ps_ComputeTotal()
        End If
    End Sub

    ''' <summary>
    ''' Derives five totals from the four inputs, each read through IsDBNumberNull. Example:
    ''' principle 1000 and 250 with interest 80 and 20 give principle total 1250, interest total
    ''' 100, qualifying 1080, non-qualifying 270 and total 1350.
    ''' </summary>
    Private Sub ps_ComputeTotal()
        Dim dResult As Double

        dResult = IsDBNumberNull(txtPrincipleQualifying.Text) + IsDBNumberNull(txtPrincipleNonQualifying.Text)
        ' False as the digits argument converts to 0, so every total shows with no decimals: 100.6
        ' displays as 101.
        txtPrincipleTotal.Text = FormatNumber(dResult, False)

        dResult = IsDBNumberNull(txtInterestSuspenseQuali.Text) + IsDBNumberNull(txtInterestSuspenseNonQuali.Text)
        txtInterestSuspenseTotal.Text = FormatNumber(dResult, False)

        dResult = IsDBNumberNull(txtPrincipleQualifying.Text) + IsDBNumberNull(txtInterestSuspenseQuali.Text)
        txtTotalQualifying.Text = FormatNumber(dResult, False)

        dResult = IsDBNumberNull(txtPrincipleNonQualifying.Text) + IsDBNumberNull(txtInterestSuspenseNonQuali.Text)
        txtTotalNonQualifying.Text = FormatNumber(dResult, False)

        ' The grand total is read back from the two formatted boxes above, not from the raw
        ' inputs, so it adds the rounded subtotals.
        dResult = IsDBNumberNull(txtTotalQualifying.Text) + IsDBNumberNull(txtTotalNonQualifying.Text)
        txtTotal.Text = FormatNumber(dResult, False)
    End Sub


End Class
