' Drives a balancing allowance and charge entry form: toolbar commands, the category and
' subcategory cascade, tab switching and the live arithmetic between amount boxes. Loading,
' validating, saving and deleting are handed to the shared pclsBalancingAllowanceCharges object,
' which reports the matching transaction id back through sTrxID. Three form flags coordinate the
' handlers: blnIsRefresh silences change tracking while code rewrites controls, mblnDirty records
' unsaved edits, and mblnInitialize keeps the cascading logic off until the first tab selection
' completes. Tab index 0 is the summary and tab 1 the entry page, so save and delete only act away
' from tab 0.
#Region "Imports"
Imports System.Data.SqlClient
Imports FMergeControl
#End Region
Partial Public Class Trx_BalancingAllowanceCharges
    Inherits System.Windows.Forms.Form

#Region "ToolbarClick Events"
    ''' <summary>
    ''' Routes all four toolbar buttons by the late-bound sender name, so each button's Name must
    ''' match its Case string exactly.
    ''' </summary>
    Private Sub ToolBar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NewToolStripButton.Click, _
     SaveToolStripButton.Click, DeleteToolStripButton.Click, CloseToolStripButton.Click
        Select Case sender.name
            Case "SaveToolStripButton"
                ' Saving needs both category combos selected and the entry tab showing; a disabled
                ' Save button also blocks the call when it is invoked from the Close path.
                If cboMCat.SelectedValue Is Nothing Then Exit Sub
                If cmbCatOfAsset.SelectedValue Is Nothing Then Exit Sub
                If tabBalanceAllowanceCharges.SelectedIndex = 0 Then Exit Sub
                If SaveToolStripButton.Enabled = False Then Exit Sub
                With pclsBalancingAllowanceCharges
                    If .gf_ValidateUserSecurities(True) Then
                        If .gf_Validate(Me) = True Then
                            ' Looks up the transaction matching subcategory, period text and item
                            ' description; the id left in sTrxID becomes TransID, so the save
                            ' updates that record.
                            .CheckTransIDSelectPeriod(Me, cmbCatOfAsset.SelectedValue, cmbPeriod.Text, cmbItemDesc.Text)
                            TransID = .sTrxID
                            FinDefTax.mdiMain.ErrorProvider.Clear()
                            .gf_SaveRecord(Me, TransID)
                            ' Raised so the initialise and clear calls below do not re-mark the
                            ' form dirty through DataTextChanged; it is lowered only after the
                            ' switch to the summary tab.
                            blnIsRefresh = True
                            .gf_IntializeForm(Me, False)
                            .gf_ClearForm(Me)
                            ' Marked clean before the tab switch so the entry tab's Leave handler
                            ' finds no pending edits to prompt about.
                            mblnDirty = Modified.Clean
                            tabBalanceAllowanceCharges.SelectTab("tabpSummary")
                            blnIsRefresh = False
                        End If
                    End If
                End With
            Case "NewToolStripButton"

                If cboMCat.SelectedValue Is Nothing Then Exit Sub
                If cmbCatOfAsset.SelectedValue Is Nothing Then Exit Sub
                ' "0" is the same id the summary-tab reset uses, so the next save starts with no
                ' existing transaction selected.
                TransID = "0"
                tabBalanceAllowanceCharges.SelectTab("tabpNewBABC")
                pclsBalancingAllowanceCharges.gf_ClearForm(Me)
                ' Seeded with 0 because the clawback and BABC handlers run CDbl on these texts,
                ' and CDbl fails on an empty string.
                txtQualiCapitalAllowance.Text = 0
                txtBABC.Text = 0
                ' The two assignments above fire DataTextChanged and set the form dirty, so it is
                ' reset here to leave a blank new entry unmodified.
                mblnDirty = Modified.Clean
            Case "DeleteToolStripButton"
                If cboMCat.SelectedValue Is Nothing Then Exit Sub
                If cmbCatOfAsset.SelectedValue Is Nothing Then Exit Sub
                If tabBalanceAllowanceCharges.SelectedIndex = 0 Then Exit Sub
                With pclsBalancingAllowanceCharges
                    If .gf_ValidateUserSecurities(False) Then
                        ' A return of 0 means no stored row exists for this subcategory and
                        ' period, so the user is informed and nothing is deleted.
                        Dim lngReturnID As Integer = .gf_CheckRow(Me, cmbCatOfAsset.SelectedValue, cmbPeriod.SelectedValue)
                        If lngReturnID = 0 Then
                            gf_CheckInfo(Modified.Dirty)
                            Exit Sub
                        End If
                        ' A threshold validation failure blocks the delete and raises the
                        ' "RestrictDisposalToThresholdDelete" error.
                        If .gf_ThresholdValidate(Me, True) = False Then
                            gclsError.gf_ErrorHandler("RestrictDisposalToThresholdDelete", MessageBoxButtons.OK, MessageBoxIcon.Error, True)
                            Exit Sub
                        End If
                        If gf_DeleteInfo(Modified.Dirty, False) = Windows.Forms.DialogResult.Yes Then
                            .CheckTransIDSelectPeriod(Me, cmbCatOfAsset.SelectedValue, cmbPeriod.Text, cmbItemDesc.Text)
                            TransID = .sTrxID
                            blnIsRefresh = True
                            ' The delete receives the current subcategory, the resolved
                            ' transaction id, the period value and this form's name.
                            .gf_DeleteRecord(Me, sSubCat, TransID, cmbPeriod.SelectedValue, Me.Name)
                            .gf_IntializeForm(Me, False)
                            .gf_ClearForm(Me)
                            mblnDirty = Modified.Clean
                            tabBalanceAllowanceCharges.SelectTab("tabpSummary")
                            blnIsRefresh = False
                        End If
                    End If
                End With
            Case "CloseToolStripButton"
                ' On Yes the form saves by re-entering this handler with the Save button; the save
                ' only clears mblnDirty on success, so a blocked or failed save leaves it dirty
                ' and the close stops here.
                If gf_CloseForm(Me, mblnDirty) = Windows.Forms.DialogResult.Yes Then
                    Call ToolBar_Click(SaveToolStripButton, e)
                    If mblnDirty <> Modified.Clean Then Exit Sub
                    mblnDirty = Modified.Clean
                    ' Re-entering Close with the state now clean lets gf_CloseForm see no pending
                    ' changes.
                    Call ToolBar_Click(CloseToolStripButton, e)
                End If
        End Select
    End Sub
#End Region

#Region "Cmbo Cat of Asset Detail"
    Private Sub pf_CmbCatOfAssetsDetail()
        Dim ds As DataSet
        ' Apostrophes are doubled to keep values inside the SQL string literals; appending ""
        ' turns a Nothing category value into an empty string.
        ds = gf_ExecuteDataset("Select SubCategoryID, Description From M_SubCategory WITH (NOLOCK) Where CompanyID ='" & Replace(gCompanyID, "'", "''") & _
                               "' AND CategoryID='" & Replace(cboMCat.SelectedValue & "", "'", "''") & "'  ORDER BY Description ")

        cmbCatOfAsset.DropDownStyle = ComboBoxStyle.DropDownList
        cmbCatOfAsset.DataSource = ds.Tables(0)
        ' Binding goes by column position, so the SELECT must keep SubCategoryID first and
        ' Description second.
        cmbCatOfAsset.DisplayMember = ds.Tables(0).Columns(1).ToString
        cmbCatOfAsset.ValueMember = ds.Tables(0).Columns(0).ToString
        cmbCatOfAsset.Enabled = True
    End Sub
#End Region

#Region "DataTextChanged"
    ''' <summary>
    ''' One shared change handler for every data control: it marks the form dirty and, once
    ''' initialisation is over, cascades combo changes into reloads.
    ''' </summary>
    Private Sub DataTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
           cboMCat.SelectedIndexChanged, cmbCatOfAsset.SelectedIndexChanged, cmbPeriod.SelectedIndexChanged, chkClawback.CheckedChanged, dtDateOfAcquisition.ValueChanged, _
           txtQualiTWDV.TextChanged, txtQualiGainLoss.TextChanged, txtQualiNetCarryingAmount.TextChanged, _
           txtQualiCost.TextChanged, txtQualiAccDepreciation.TextChanged, txtQualiDisposal.TextChanged, txtQualiCapitalAllowance.TextChanged, txtQualiNotional.TextChanged, _
           txtBABC.TextChanged, txtNonQualiBABC.TextChanged, txtNonQualiCapitalAllowance.TextChanged, txtNonQualiNotional.TextChanged, txtNonQualiTWDV.TextChanged, _
           txtNonQualiGainLoss.TextChanged, txtNonQualiNetCarrying.TextChanged, txtNonQualiCost.TextChanged, txtNonQualiAccDepreciation.TextChanged, _
           txtNonQualiDisposal.TextChanged, cmbItemDesc.TextChanged, cmbItemDesc.SelectedIndexChanged, cmbFinancialYear.SelectedIndexChanged
        ' Changes made by code while blnIsRefresh is set are not user edits and are ignored.
        If blnIsRefresh Then Exit Sub
        mblnDirty = Modified.Dirty
        FinDefTax.mdiMain.ErrorProvider.Clear()
        If mblnInitialize <> FormInitialize.InitializeStart Then
            If True = (TypeOf sender Is FMerge_ComboBox) Then
                Dim cmb As FMerge_ComboBox = CType(sender, FMerge_ComboBox)
                Select Case cmb.Name
                    Case "cmbCatOfAsset"
                        If cmbCatOfAsset.Items.Count < 0 Then Exit Select
                        ' A new subcategory reloads the finance lease descriptions first, so the
                        ' item text copied next reflects the refreshed list.
                        pclsBalancingAllowanceCharges.gf_LoadFinanceLeaseDesc(Me)
                        txtItemDesc.Text = cmbItemDesc.Text
                    Case "cmbItemDesc"
                        txtItemDesc.Text = cmbItemDesc.Text
                End Select
            End If
            ' A change to period, subcategory or item reloads the stored record for that
            ' combination and re-runs the finance lease check.
            If sender.Equals(cmbPeriod) Or sender.Equals(cmbCatOfAsset) Or sender.Equals(cmbItemDesc) Then
                If cmbCatOfAsset.SelectedValue <> Nothing Then

                    pclsBalancingAllowanceCharges.gf_RetrieveRecordPeriod(Me, IsDBStrNull(cmbCatOfAsset.SelectedValue), cmbPeriod.SelectedValue, "", cmbItemDesc.Text)
                    pclsBalancingAllowanceCharges.gf_FinLeaseCheck(Me)
                End If
            End If
            ' Switching the main category rebuilds the subcategory list; the form is then set
            ' clean because choosing a category is not an edit.
            If sender.Equals(cboMCat) Then
                Call pf_CmbCatOfAssetsDetail()
                mblnDirty = Modified.Clean
            End If
        End If
    End Sub
#End Region

#Region "tabs selection"
    Private Sub tabBalanceAllowanceCharges_Selected(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles tabBalanceAllowanceCharges.Selected
        If cboMCat.SelectedValue Is Nothing Then Exit Sub
        If cmbCatOfAsset.SelectedValue Is Nothing Then Exit Sub
        FinDefTax.mdiMain.ErrorProvider.Clear()
        If mblnInitialize <> FormInitialize.InitializeStart Then
            Select Case tabBalanceAllowanceCharges.SelectedIndex
                ' Returning to the summary resets everything under blnIsRefresh: the form is
                ' reinitialised, subcategories rebound, inputs cleared, DeleteDirty set to 0 and
                ' TransID set to "0".
                Case 0
                    blnIsRefresh = True
                    sFDescription = ""
                    mblnDirty = Modified.Clean
                    pclsBalancingAllowanceCharges.gf_IntializeForm(Me, False)
                    Call pf_CmbCatOfAssetsDetail()
                    pclsBalancingAllowanceCharges.gf_ClearForm(Me)
                    DeleteDirty = 0
                    TransID = "0"
                    mblnDirty = Modified.Clean
                    blnIsRefresh = False
                Case 1
                    ' When blnIsDOubleClick is False, the entry tab loads the "NextPeriod" record
                    ' with no period value, keyed by sFDescription when one is held, otherwise by
                    ' the combo's item text.
                    If blnIsDOubleClick = False Then
                        pclsBalancingAllowanceCharges.gf_LoadFinanceLeaseDesc(Me)
                        If sFDescription = "" Then
                            pclsBalancingAllowanceCharges.gf_RetrieveRecordPeriod(Me, cmbCatOfAsset.SelectedValue, "", "NextPeriod", cmbItemDesc.Text)
                        Else
                            pclsBalancingAllowanceCharges.gf_RetrieveRecordPeriod(Me, cmbCatOfAsset.SelectedValue, "", "NextPeriod", sFDescription)
                        End If
                        pclsBalancingAllowanceCharges.gf_FinLeaseCheck(Me)
                        DeleteDirty = 1 : mblnDirty = Modified.Clean
                    End If
            End Select
        End If
        ' Setting InitializeEnd on every selection is what enables the guarded branches in
        ' DataTextChanged and the capital allowance handler.
        mblnInitialize = FormInitialize.InitializeEnd
    End Sub
#End Region

#Region "Qualifying Assets"
    ''' <summary>
    ''' With clawback ticked BABC equals the capital allowance; otherwise BABC is disposal minus
    ''' TWDV, capped at the capital allowance. Example: disposal 5000, TWDV 3000, allowance 1500
    ''' gives 2000, capped to 1500.
    ''' </summary>
    Private Sub chkClawback_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkClawback.CheckedChanged
        FinDefTax.mdiMain.ErrorProvider.Clear()
        If chkClawback.Checked Then
            If CDbl(txtBABC.Text) > CDbl(txtQualiCapitalAllowance.Text) Then
                txtBABC.Text = txtQualiCapitalAllowance.Text
            Else
                txtBABC.Text = txtQualiCapitalAllowance.Text
            End If
        Else
            txtBABC.Text = 0
            txtBABC.Text = IIf(txtQualiDisposal.Text <> "", CDbl(txtQualiDisposal.Text), 0) - IIf(txtQualiTWDV.Text <> "", CDbl(txtQualiTWDV.Text), 0)
            If CDbl(txtBABC.Text) > CDbl(txtQualiCapitalAllowance.Text) Then
                txtBABC.Text = txtQualiCapitalAllowance.Text
            End If
        End If

    End Sub

    ''' <summary>
    ''' Despite its name, this runs on cost validation and on every TWDV or notional text change; it
    ''' waits until both TWDV and notional hold text.
    ''' </summary>
    Private Sub txtQualiCapitalAllowance_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtQualiCost.Validated, _
     txtQualiTWDV.TextChanged, txtQualiNotional.TextChanged
        If mblnInitialize = FormInitialize.InitializeStart Then Exit Sub
        If (txtQualiTWDV.Text = "" Or txtQualiNotional.Text = "") Then Exit Sub
        pclsBalancingAllowanceCharges.gf_Validate(Me)
        ' Capital allowance is cost minus TWDV minus notional, with empty boxes counted as 0.
        ' Example: cost 10000, TWDV 6000, notional 1000 gives 3000.
        txtQualiCapitalAllowance.Text = (IIf(txtQualiCost.Text <> "", CDbl(txtQualiCost.Text), 0) - IIf(txtQualiTWDV.Text <> "", CDbl(txtQualiTWDV.Text), 0)) - IIf(txtQualiNotional.Text <> "", CDbl(txtQualiNotional.Text), 0)
        If chkClawback.Checked Then
            txtBABC.Text = txtQualiCapitalAllowance.Text
        Else
            txtBABC.Text = IIf(txtQualiDisposal.Text <> "", CDbl(txtQualiDisposal.Text), 0) - IIf(txtQualiTWDV.Text <> "", CDbl(txtQualiTWDV.Text), 0)
            If CDbl(txtBABC.Text) > CDbl(txtQualiCapitalAllowance.Text) Then
                txtBABC.Text = txtQualiCapitalAllowance.Text
            End If
        End If
        ' The finance lease figure is TWDV minus net carrying amount. Example: TWDV 6000, net
        ' carrying 4000 gives 2000.
        txtFinLeaseCA.Text = IIf(txtQualiTWDV.Text <> "", CDbl(txtQualiTWDV.Text), 0) - IIf(txtQualiNetCarryingAmount.Text <> "", CDbl(txtQualiNetCarryingAmount.Text), 0)

    End Sub

    ''' <summary>
    ''' Net carrying amount is cost minus accumulated depreciation, and gain or loss is disposal
    ''' minus that amount. Example: cost 10000, depreciation 6000 gives 4000; disposal 5000 then
    ''' gives a gain of 1000.
    ''' </summary>
    Private Sub txtQualiAccDepreciation_Validated(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles txtQualiCost.Validated, txtQualiAccDepreciation.Validated, txtQualiDisposal.Validated
        pclsBalancingAllowanceCharges.gf_Validate(Me)
        txtQualiNetCarryingAmount.Text = IIf(txtQualiCost.Text <> "", CDbl(txtQualiCost.Text), 0) - IIf(txtQualiAccDepreciation.Text <> "", _
        CDbl(txtQualiAccDepreciation.Text), 0)
        txtQualiGainLoss.Text = IIf(txtQualiDisposal.Text <> "", CDbl(txtQualiDisposal.Text), 0) - IIf(txtQualiNetCarryingAmount.Text <> "", CDbl(txtQualiNetCarryingAmount.Text), 0)
        ' BABC is recomputed from the new disposal and capped at the capital allowance, as in the
        ' unticked clawback case.
        txtBABC.Text = IIf(txtQualiDisposal.Text <> "", CDbl(txtQualiDisposal.Text), 0) - IIf(txtQualiTWDV.Text <> "", CDbl(txtQualiTWDV.Text), 0)
        If CDbl(txtBABC.Text) > CDbl(txtQualiCapitalAllowance.Text) Then txtBABC.Text = txtQualiCapitalAllowance.Text
        txtFinLeaseCA.Text = IIf(txtQualiTWDV.Text <> "", CDbl(txtQualiTWDV.Text), 0) - IIf(txtQualiNetCarryingAmount.Text <> "", CDbl(txtQualiNetCarryingAmount.Text), 0)

    End Sub
#End Region

#Region "Non Qualifying Assets"
    ''' <summary>
    ''' Same net carrying and gain or loss formulas as the qualifying side, but nothing here derives
    ''' a BABC or capital allowance.
    ''' </summary>
    Private Sub txtNonQualiNetCarrying_Validated(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles txtNonQualiCost.Validated, txtNonQualiDisposal.Validated, txtNonQualiAccDepreciation.Validated
        pclsBalancingAllowanceCharges.gf_Validate(Me)
        txtNonQualiNetCarrying.Text = IIf(txtNonQualiCost.Text <> "", CDbl(txtNonQualiCost.Text), 0) - IIf(txtNonQualiAccDepreciation.Text <> "", _
        CDbl(txtNonQualiAccDepreciation.Text), 0)
        txtNonQualiGainLoss.Text = IIf(txtNonQualiDisposal.Text <> "", CDbl(txtNonQualiDisposal.Text), 0) - IIf(txtNonQualiNetCarrying.Text <> "", CDbl(txtNonQualiNetCarrying.Text), 0)
    End Sub
#End Region

#Region "tabMdiNewBABC_Leave"
    Private Sub tabpNewBABC_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabpNewBABC.Leave
        FinDefTax.mdiMain.ErrorProvider.Clear()
        ' Skipped while Close is pressed, because the Close path already prompts and saves.
        ' Otherwise leaving the entry tab offers a save, and the form is set clean whatever the
        ' answer.
        If CloseToolStripButton.Pressed = False Then
            If gf_CloseForm(mblnDirty) = Windows.Forms.DialogResult.Yes Then
                Call ToolBar_Click(SaveToolStripButton, e)
            End If
            mblnDirty = Modified.Clean
        End If
    End Sub
#End Region
    Private Sub btnHeaderEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnHeaderEdit.Click
        With pclsBalancingAllowanceCharges
            Dim frmDesc As Trx_DescriptionUpdate
            If .gf_ValidateUserSecurities(True) Then
                If sender.Equals(btnHeaderEdit) Then
                    ' With no item descriptions there is nothing to rename.
                    If cmbItemDesc.Items.Count = 0 Then Exit Sub
                    pclsBalancingAllowanceCharges.CheckTransIDSelectPeriod(Me, IsDBStrNull(cmbCatOfAsset.SelectedValue), cmbPeriod.Text, cmbItemDesc.Text)
                    TransID = pclsBalancingAllowanceCharges.sTrxID
                    ' A highlighted part of the combo text is passed as the description; with no
                    ' highlight, the whole text is passed.
                    If cmbItemDesc.SelectedText = "" Then
                        frmDesc = New Trx_DescriptionUpdate(lblItemDesc.Text, cmbItemDesc.Text, Me.Name.ToString, cmbItemDesc.Tag, cmbCatOfAsset.SelectedValue, TransID)
                    Else
                        frmDesc = New Trx_DescriptionUpdate(lblItemDesc.Text, cmbItemDesc.SelectedText, Me.Name.ToString, cmbItemDesc.Tag, cmbCatOfAsset.SelectedValue, TransID)
                    End If

                End If
                ' After the modal dialog, the form is reinitialised and the new description
                ' written into cmbItemDesc, which raises DataTextChanged and reloads the record
                ' for that item.
                frmDesc.ShowDialog()
                pclsBalancingAllowanceCharges.gf_IntializeForm(Me, True)
                cmbItemDesc.Text = frmDesc.NewDesc
                frmDesc.Dispose()

            End If
        End With
    End Sub

End Class
