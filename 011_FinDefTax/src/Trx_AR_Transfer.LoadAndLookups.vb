Imports System.Windows.Forms

Partial Public Class Trx_AR_Transfer
    Inherits FinDefTax.bsForm

#Region "Form Events"
    ''' <summary>
    ''' iClickTime is raised for the whole close attempt and put back to 0 on every path that
    ''' cancels the close, so it only stays 1 when the form really closes.
    ''' </summary>
    Private Sub Trx_AR_Transfer_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        iClickTime = 1
        ' Only Yes and Cancel are handled; any other answer lets the form close without saving.
        Select Case gf_CloseForm2(Me, mblnDirty)
            Case DialogResult.Yes
                With pclsTrxARTransfer
                    ' The checks run in a fixed order: user rights, then field validation, then
                    ' the save. A failure at any step cancels the close, so the user stays on the
                    ' form with their entries.
                    If .gf_ValidateUserSecurities(True) Then
                        If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, chkFromFilterOption, cboFromAssetType, cboFromMainCat, cboFromSubCat, cboFromAssetItem, cboFromCAItem, chkToFilterOption, cboToAssetType, _
                                        cboToMainCat, cboToSubCat, cboToAssetItem, cboToCAItem, txtFromTypeFinance, txtToTypeFinance, txtCVQualifying, sFromTypeOFFinance, sToTypeOFFinance, txtExpenditure, txtResidual) Then
                            If .gf_SaveRecord(sFinCode, cboPeriod, cboFromAssetItem, cboToAssetItem, cboFromCAItem, cboToCAItem, txtRemarks, txtCVQualifying, txtCVNonQualifying, txtADQualifying, txtADNonQualifying, sFromTypeOFFinance, sToTypeOFFinance, txtResidual, txtFromTypeFinance, txtToTypeFinance, Me.Name) Then
                                ' Marking the form clean only after a successful save keeps a
                                ' failed save from losing the unsaved state.
                                mblnDirty = Modified.Clean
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
    Private Sub Trx_AR_Transfer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With pclsTrxARTransfer
            ' Max lengths and lookups must be set up before the filter combos are used, because
            ' their TextChanged handlers fill the next lookup in the chain.
            .gf_SetMaxlengthVer2(Me, "Trx_AR_Transfer_Main", Nothing)
            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboFromAssetType, cboToAssetType)
        End With
        ' In YEAR mode focus starts at the asset type; otherwise the period is chosen first.
        If gTransactionYearType = "YEAR" Then
            cboFromAssetType.Focus()
        Else
            cboPeriod.Focus()
        End If
        ' Setting up the form raises TextChanged handlers that mark it dirty, so the flag is reset
        ' here, after all of that set-up.
        mblnDirty = Modified.Clean
        ' The detail panel stays hidden until gs_RefreshForm finds a complete From/To/period
        ' selection.
        pnlData.Visible = False
    End Sub
    Private Sub Trx_AR_Transfer_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' If the user group may not view this form, it is closed as soon as it is shown, and that
        ' close goes through FormClosing.
        If Not gf_ValidateAllowViewForm("MultiTranx", UserGroupId, False) Then
            Me.Close()
        End If
    End Sub
#End Region
#Region "From Control Events: cboAssetType"
    ''' <summary>
    ''' The From and To lookups share this handler, so the sender is cast rather than naming either
    ''' control.
    ''' </summary>
    Private Sub cboAssetType_DataCompleteBinding(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboFromAssetType.DataCompleteBinding, cboToAssetType.DataCompleteBinding

        With CType(sender, DrateTix.FMerge_LookUpDGV).dgvLookUp
            ' The key code column is hidden; only the description is shown to the user.
            .Columns("Fin_AR_AssetType_Code").Visible = False
            .Columns("Description").HeaderText = "Description"
            .Columns("Description").Width = 150
        End With
    End Sub
    Private Sub cboFromAssetType_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFromAssetType.TextChanged
        'Call procedure clear the error provider
        mdiMain.ErrorProvider.Clear()
        ' When the filter option is ticked, the category chain is left alone, but the form is
        ' still marked dirty below.
        If chkFromFilterOption.Checked = False Then
            'Clear all Main Cat, Sub Cat, CA Item and Asset Item
            cboFromMainCat.Text = ""
            cboFromSubCat.Text = ""
            cboFromAssetItem.Text = ""
            cboFromCAItem.Text = ""

            'Call procedure populate the Main Cat
            pclsMARAssetRegister.gf_MainCat(cboFromAssetType, cboFromMainCat)
            ' Only the next level down is enabled, so the user must pick type, main category, sub
            ' category, asset item and CA item in that order.
            If cboFromAssetType.Text.Trim = "" Then
                'Disactivate Main Cat, Sub cat, CA item and Asset Item lookup
                cboFromMainCat.Enabled = False
                cboFromSubCat.Enabled = False
                cboFromAssetItem.Enabled = False
                cboFromCAItem.Enabled = False
            Else
                'Activate Main Cat, Disactivate sub cat, CA item and Asset Item lookup
                cboFromMainCat.Enabled = True
                cboFromSubCat.Enabled = False
                cboFromAssetItem.Enabled = False
                cboFromCAItem.Enabled = False
            End If
        End If
        mblnDirty = Modified.Dirty
    End Sub
    Private Sub cboToAssetType_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboToAssetType.TextChanged
        'Call procedure clear the error provider
        mdiMain.ErrorProvider.Clear()
        ' This mirrors the From side for the To asset type.
        If chkToFilterOption.Checked = False Then
            'Clear all Main Cat, Sub Cat, CA Item and Asset Item
            cboToMainCat.Text = ""
            cboToSubCat.Text = ""
            cboToAssetItem.Text = ""
            cboToCAItem.Text = ""
            'Call procedure populate the Main Cat
            pclsMARAssetRegister.gf_MainCat(cboToAssetType, cboToMainCat)
            If cboToAssetType.Text.Trim = "" Then
                'Disactivate Main Cat, Sub cat, CA item and Asset Item lookup
                cboToMainCat.Enabled = False
                cboToSubCat.Enabled = False
                cboToAssetItem.Enabled = False
                cboToCAItem.Enabled = False
            Else
                'Activate Main Cat, Disactivate sub cat, CA item and Asset Item lookup
                cboToMainCat.Enabled = True
                cboToSubCat.Enabled = False
                cboToAssetItem.Enabled = False
                cboToCAItem.Enabled = False
            End If
        End If
        mblnDirty = Modified.Dirty
    End Sub
#End Region
#Region "From Control Events: cboMainCat"
    Private Sub cboMainCat_DataCompleteBinding(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboFromMainCat.DataCompleteBinding, cboToMainCat.DataCompleteBinding

        With CType(sender, DrateTix.FMerge_LookUpDGV).dgvLookUp
            .Columns("Fin_AR_MainCategory_Code").Visible = False
            .Columns("RowNo").Visible = False
            .Columns("Code").HeaderText = "Main Category Code"
            .Columns("Code").Width = 140
            .Columns("Description").HeaderText = "Main Category"
            .Columns("Description").Width = 150
        End With
    End Sub
    Private Sub cboFromMainCat_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFromMainCat.TextChanged
        'Call procedure clear the error provider
        mdiMain.ErrorProvider.Clear()
        ' The same cascade one level lower: a new main category resets sub category, asset item
        ' and CA item.
        If chkFromFilterOption.Checked = False Then
            'Clear all Sub Cat, CA Item and Asset Item
            cboFromSubCat.Text = ""
            cboFromAssetItem.Text = ""
            cboFromCAItem.Text = ""
            'Call procedure populate the Sub Cat
            pclsMARAssetRegister.gf_SubCat(cboFromMainCat, cboFromSubCat)
            If cboFromMainCat.Text.Trim = "" Then
                'Disactivate Sub cat, CA item and Asset Item lookup
                cboFromSubCat.Enabled = False
                cboFromAssetItem.Enabled = False
                cboFromCAItem.Enabled = False
            Else
                'Activate Sub Cat, Disactivate CA item and Asset Item lookup
                cboFromSubCat.Enabled = True
                cboFromAssetItem.Enabled = False
                cboFromCAItem.Enabled = False
            End If
        End If
        mblnDirty = Modified.Dirty
    End Sub
    Private Sub cboToMainCat_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboToMainCat.TextChanged
        'Call procedure clear the error provider
        mdiMain.ErrorProvider.Clear()
        If chkToFilterOption.Checked = False Then
            'Clear all Sub Cat, CA Item and Asset Item
            cboToSubCat.Text = ""
            cboToAssetItem.Text = ""
            cboToCAItem.Text = ""
            'Call procedure populate the Sub Cat
            pclsMARAssetRegister.gf_SubCat(cboToMainCat, cboToSubCat)
            If cboToMainCat.Text.Trim = "" Then
                'Disactivate Sub cat, CA item and Asset Item lookup
                cboToSubCat.Enabled = False
                cboToAssetItem.Enabled = False
                cboToCAItem.Enabled = False
            Else
                'Activate Sub Cat, Disactivate CA item and Asset Item lookup
                cboToSubCat.Enabled = True
                cboToAssetItem.Enabled = False
                cboToCAItem.Enabled = False
            End If
        End If
        mblnDirty = Modified.Dirty
    End Sub
#End Region
#Region "From Control Events: cboSubCat"
    Private Sub cboSubCat_DataCompleteBinding(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboFromSubCat.DataCompleteBinding, cboToSubCat.DataCompleteBinding
        With CType(sender, DrateTix.FMerge_LookUpDGV).dgvLookUp
            .Columns("Fin_AR_SubCategory_Code").Visible = False
            .Columns("RowNo").Visible = False
            .Columns("Code").HeaderText = "Sub Category Code"
            .Columns("Code").Width = 140
            .Columns("Description").HeaderText = "Sub Category"
            .Columns("Description").Width = 150
        End With
    End Sub
    Private Sub cboFromSubCat_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFromSubCat.TextChanged
        'Call procedure clear the error provider
        mdiMain.ErrorProvider.Clear()
        ' A new sub category refills the asset item list. The filter checkbox is also passed to
        ' gf_AssetItem.
        If chkFromFilterOption.Checked = False Then
            'Clear all  CA Item and Asset Item
            cboFromAssetItem.Text = ""
            cboFromCAItem.Text = ""
            'Call procedure populate the Asset Item
            pclsTrxAREntry.gf_AssetItem(cboFromAssetItem, chkFromFilterOption, cboFromSubCat)

            If cboFromSubCat.Text.Trim = "" Then
                'Disactivate CA item and Asset Item lookup
                cboFromAssetItem.Enabled = False
                cboFromCAItem.Enabled = False
            Else
                'Activate Asset Item, Disactivate CA item lookup
                cboFromAssetItem.Enabled = True
                cboFromCAItem.Enabled = False
            End If
        End If
        mblnDirty = Modified.Dirty
    End Sub
    Private Sub cboToSubCat_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboToSubCat.TextChanged
        'Call procedure clear the error provider
        mdiMain.ErrorProvider.Clear()
        If chkToFilterOption.Checked = False Then
            'Clear all  CA Item and Asset Item
            cboToAssetItem.Text = ""
            cboToCAItem.Text = ""
            'Call procedure populate the Asset Item
            pclsTrxAREntry.gf_AssetItem(cboToAssetItem, chkToFilterOption, cboToSubCat)
            If cboToSubCat.Text.Trim = "" Then
                'Disactivate CA item and Asset Item lookup
                cboToAssetItem.Enabled = False
                cboToCAItem.Enabled = False
            Else
                'Activate Asset Item, Disactivate CA item lookup
                cboToAssetItem.Enabled = True
                cboToCAItem.Enabled = False
            End If
        End If
        mblnDirty = Modified.Dirty
    End Sub
#End Region
#Region "From Control Events: cboAssetItem"
    Private Sub cboAssetItem_DataCompleteBinding(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboFromAssetItem.DataCompleteBinding, cboToAssetItem.DataCompleteBinding
        With CType(sender, DrateTix.FMerge_LookUpDGV).dgvLookUp
            .Columns("Fin_AR_Item_Code").Visible = False
            .Columns("RowNo").Visible = False
            .Columns("Code").HeaderText = "Asset Item Code"
            .Columns("Code").Width = 140
            .Columns("Description").HeaderText = "Asset Item"
            .Columns("Description").Width = 150
        End With
    End Sub
    Private Sub cboFromAssetItem_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFromAssetItem.TextChanged
        ' This handler does not check the filter option: a new asset item always resets and
        ' refills the CA item list.
        cboFromCAItem.Text = ""
        'Call procedure populate the CA Item
        pclsTrxARCAEntry.gf_CAItem(cboFromCAItem, cboFromAssetItem)
        'Call The initialization procedure 
        pclsTrxARTransfer.gf_IntializeForm(cboFromAssetItem, chkFromFilterOption, cboFromAssetType, cboFromMainCat, cboFromSubCat, sFromTypeOFFinance, txtFromTypeFinance)

        ' The CA item lookup is only usable once an asset item is picked.
        If cboFromAssetItem.Text.Trim = "" Then
            'Disactivate lookup cboCAItem
            cboFromCAItem.Enabled = False
        Else
            'Activate lookup cboCAItem
            cboFromCAItem.Enabled = True
        End If
        ' sFromTypeOFFinance is read as it stands after gf_IntializeForm. The CA item is only
        ' shown for FINTYPE2, which is the only type where gs_RefreshForm asks for CA items.
        If sFromTypeOFFinance = "FINTYPE2" Then
            'Display cboCAItem and lblCAItem
            lblFromCAItem.Visible = True
            cboFromCAItem.Visible = True
        Else
            'Hide cboCAItem and lblCAItem
            lblFromCAItem.Visible = False
            cboFromCAItem.Visible = False
        End If
        ' Clearing the CA item above has already refreshed once; this refresh runs again with the
        ' type of finance now set.
        Call gs_RefreshForm()
    End Sub
    Private Sub cboToAssetItem_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboToAssetItem.TextChanged
        ' This mirrors the From side; it sets sToTypeOFFinance and the To CA item visibility.
        cboToCAItem.Text = ""
        'Call procedure populate the CA Item
        pclsTrxARCAEntry.gf_CAItem(cboToCAItem, cboToAssetItem)
        'Call The initialization procedure 
        pclsTrxARTransfer.gf_IntializeForm(cboToAssetItem, chkToFilterOption, cboToAssetType, cboToMainCat, cboToSubCat, sToTypeOFFinance, txtToTypeFinance)

        If cboToAssetItem.Text.Trim = "" Then
            'Disactivate lookup cboCAItem
            cboToCAItem.Enabled = False
        Else
            'Activate lookup cboCAItem
            cboToCAItem.Enabled = True
        End If
        If sToTypeOFFinance = "FINTYPE2" Then
            'Display cboCAItem and lblCAItem                
            lblToCAItem.Visible = True
            cboToCAItem.Visible = True
        Else
            'Hide cboCAItem and lblCAItem
            lblToCAItem.Visible = False
            cboToCAItem.Visible = False
        End If
        Call gs_RefreshForm()
    End Sub
#End Region
#Region "From Control Events: cboCAItem"
    Private Sub cboCAItem_DataCompleteBinding(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboToCAItem.DataCompleteBinding, cboFromCAItem.DataCompleteBinding
        With CType(sender, DrateTix.FMerge_LookUpDGV).dgvLookUp
            .Columns("Fin_AR_CAItem_Code").Visible = False
            .Columns("RowNo").Visible = False
            .Columns("Code").HeaderText = "CA Item Code"
            .Columns("Code").Width = 140
            .Columns("Description").HeaderText = "CA Item"
            .Columns("Description").Width = 150
        End With
    End Sub
    ''' <summary>
    ''' Any change to a CA item may complete or break the selection, so the detail area is rebuilt.
    ''' </summary>
    Private Sub cboFromCAItem_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFromCAItem.TextChanged
        'Call procedure populate the grid depending on From/To Type of Finance
        Call gs_RefreshForm()
    End Sub
    Private Sub cboToCAItem_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboToCAItem.TextChanged
        'Call procedure populate the grid depending on From/To Type of Finance
        Call gs_RefreshForm()
    End Sub
#End Region
#Region "From Control Events: cboPeriod"
    Private Sub cboPeriod_DataCompleteBinding(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboPeriod.DataCompleteBinding
        With cboPeriod.frmLookUpDGV.dgvLookUp
            .Columns("FiscalMonth").HeaderText = "Period"
            .Columns("FiscalMonth").Width = 150
        End With
    End Sub
    ''' <summary>
    ''' A period change can select a different saved transfer, so the detail area is reloaded.
    ''' </summary>
    Private Sub cboPeriod_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPeriod.TextChanged
        'Call procedure populate the grid depending on From/To Type of Finance
        Call gs_RefreshForm()
    End Sub
#End Region
#Region "From Control Events"
    ''' <summary>
    ''' The detail area is only shown when both sides have the same type of finance. FINTYPE3 needs
    ''' just a period. FINTYPE2 also needs both CA items. A mixed pair, or an incomplete selection,
    ''' only clears the detail.
    ''' </summary>
    Private Sub gs_RefreshForm()
        'Call procedure clear the error provider
        mdiMain.ErrorProvider.Clear()
        Dim sPeriod As String
        ' A refresh marks the form dirty unless it loads a saved transfer, which marks it clean
        ' again below.
        mblnDirty = Modified.Dirty
        If sFromTypeOFFinance = "FINTYPE3" And sToTypeOFFinance = "FINTYPE3" And cboPeriod.Text.Trim <> "" Then
            'Clear all control
            Call gs_ClearFormDetail()
            pnlData.Visible = True
            'Call procedure display the Detail grid
            Call gs_RefreshFormShowCAControl(False)
            sPeriod = cboPeriod.Text
            With pclsTrxARTransfer
                ' This first call looks up the code of any transfer already saved for this period
                ' and From/To selection. The full record is only loaded when a code is found.
                .gf_RetrieveRecord(sFinCode, sPeriod, cboFromAssetItem, cboToAssetItem, cboFromCAItem, cboToCAItem, sFromTypeOFFinance, sToTypeOFFinance)
                iDeleteDirty = 0
                If sFinCode <> "" Then
                    If .gf_RetrieveRecord(sFinCode, cboPeriod, cboFromAssetType, cboFromMainCat, cboFromSubCat, cboFromAssetItem, cboFromCAItem, chkFromFilterOption, cboToAssetType, _
                                        cboToMainCat, cboToSubCat, cboToAssetItem, cboToCAItem, chkToFilterOption, txtRemarks, txtCVQualifying, txtCVNonQualifying, txtADQualifying, txtADNonQualifying, txtExpenditure, txtResidual) = True Then
                        ' iDeleteDirty is set only when a saved transfer was loaded, and is 0
                        ' otherwise.
                        iDeleteDirty = 1
                        mblnDirty = Modified.Clean
                    End If
                End If
            End With
        ElseIf sFromTypeOFFinance = "FINTYPE2" And sToTypeOFFinance = "FINTYPE2" Then
            If cboFromCAItem.Text.Trim <> "" And cboToCAItem.Text.Trim <> "" And cboPeriod.Text.Trim <> "" Then
                'Clear all control
                Call gs_ClearFormDetail()
                pnlData.Visible = True
                'Call procedure display the Detail grid
                Call gs_RefreshFormShowCAControl(True)
                sPeriod = cboPeriod.Text
                With pclsTrxARTransfer
                    .gf_RetrieveRecord(sFinCode, sPeriod, cboFromAssetItem, cboToAssetItem, cboFromCAItem, cboToCAItem, sFromTypeOFFinance, sToTypeOFFinance)
                    iDeleteDirty = 0
                    If sFinCode <> "" Then
                        If .gf_RetrieveRecord(sFinCode, cboPeriod, cboFromAssetType, cboFromMainCat, cboFromSubCat, cboFromAssetItem, cboFromCAItem, chkFromFilterOption, cboToAssetType, _
                                        cboToMainCat, cboToSubCat, cboToAssetItem, cboToCAItem, chkToFilterOption, txtRemarks, txtCVQualifying, txtCVNonQualifying, txtADQualifying, txtADNonQualifying, txtExpenditure, txtResidual) = True Then
                            iDeleteDirty = 1
                            mblnDirty = Modified.Clean
                        End If
                    End If
                End With
            Else
                'Clear all control
                Call gs_ClearFormDetail()
            End If
        Else
            'Clear all control
            Call gs_ClearFormDetail()
        End If
    End Sub
#End Region
End Class
