' Drives the detail tab of an asset disposal entry form: filling and clearing its controls,
' cascading the item pickers, moving between the summary grid and the details tab, and saving.
' Reads, validation and saves all go through pclsTrxARDisposal, while the filter pickers are
' filled through pclsTrxAREntry, pclsTrxARCAEntry and pclsMARAssetRegister. Shared fields carry
' state between handlers: sFinCode names the loaded record, sTypeOFFinance picks which panel is
' shown, and mblnDirty tracks unsaved edits. blnFormLoad is raised around any code that changes
' controls, so the checkbox handlers do not mark the form dirty. gs_ClearForm resets everything,
' while gs_ClearFormDetail keeps the item choice when an asset item is still selected.
Imports DrateTix
Imports FMergeExtension
Imports FMergeUtilities

Partial Public Class Trx_AR_Disposal
    Inherits bsForm


    Private Sub gs_RefreshForm()

        Dim strPeriod As String

        ' When blnDoubleClick is True, blnFormLoad is left as the caller set it, and it is not
        ' lowered at the end either. Otherwise it is raised here so that the checkbox handlers
        ' ignore the changes made while filling the panel.
        If blnDoubleClick = False Then blnFormLoad = True

        mdiMain.ErrorProvider.Clear()

        ' The finance type decides what is needed before a panel opens: FINTYPE3 needs only a
        ' period, and FINTYPE2 needs both a CA item and a period. Any other value, including an
        ' empty sTypeOFFinance, only clears the details.
        If sTypeOFFinance = "FINTYPE3" And cboPeriod.Text.Trim <> "" Then
            gs_ClearFormDetail()
            pnlData.Visible = True
            pnlFinanceLease.Visible = True
            ' The clawback box is hidden here. Its handler only recomputes for FINTYPE2, so for
            ' this type it would have no effect.
            chkClawback.Visible = False
            gs_RefreshFormShowCAControl(False)

            If blnDoubleClick = False Then
                strPeriod = cboPeriod.Text

                With pclsTrxARDisposal
                    ' The result of this first call is discarded. sFinCode is tested only after
                    ' it, and the full retrieve into every detail control runs only when sFinCode
                    ' is non-empty.
                    .gf_RetrieveRecord(sFinCode, strPeriod, sTypeOFFinance, cboAssetItem, cboCAItem)

                    If sFinCode <> "" Then
                        If .gf_RetrieveRecord(sFinCode, cboPeriod, cboAssetType, cboMainCat, _
                                    cboSubCat, cboAssetItem, cboCAItem, _
                                    chkFilterOption, txtRemarks, chkClawback, _
                                    txtDisposalProceedQualifying, txtDisposalProceedNonQualifying, _
                                    txtCostQualifying, txtCostNonQualifying, _
                                    txtADQualifying, txtADNonQualifying, _
                                    txtTWDV, txtNotionalAllowance, txtFLCreditor, _
                                    chkClassDisposalItem) = True Then
                            ' A successful full retrieve sets iDeleteDirty to 1, and gs_ClearForm
                            ' resets it to 0.
                            iDeleteDirty = 1
                        End If
                    End If
                End With

                ' Totals are recomputed only after the retrieve has filled the input boxes, so
                ' they reflect the loaded amounts.
                ps_ComputeTotal()

            End If
        ElseIf sTypeOFFinance = "FINTYPE2" Then
            If cboCAItem.Text.Trim <> "" And cboPeriod.Text.Trim <> "" Then

                gs_ClearFormDetail()
                pnlData.Visible = True
                pnlOwn.Visible = True
                gs_RefreshFormShowCAControl(True)

                ' The purchase date is filled from the CA item before any record is read, and it
                ' is shown only in this branch.
                pclsTrxARDisposal.gf_IntializeForm(cboCAItem, txtDatePurchase)

                If blnDoubleClick = False Then
                    strPeriod = cboPeriod.Text

                    With pclsTrxARDisposal
                        .gf_RetrieveRecord(sFinCode, strPeriod, sTypeOFFinance, cboAssetItem, cboCAItem)

                        If sFinCode <> "" Then
                            If .gf_RetrieveRecord(sFinCode, cboPeriod, cboAssetType, cboMainCat, _
                                        cboSubCat, cboAssetItem, cboCAItem, _
                                        chkFilterOption, txtRemarks, chkClawback, _
                                        txtDisposalProceedQualifying, txtDisposalProceedNonQualifying, _
                                        txtCostQualifying, txtCostNonQualifying, _
                                        txtADQualifying, txtADNonQualifying, _
                                        txtTWDV, txtNotionalAllowance, txtFLCreditor, _
                                        chkClassDisposalItem) = True Then
                                iDeleteDirty = 1
                            End If
                        End If
                    End With

                    ps_ComputeTotal()
                End If
            Else
                gs_ClearFormDetail()
            End If

        Else
            gs_ClearFormDetail()

        End If

        If blnDoubleClick = False Then blnFormLoad = False

        ' A refresh always ends with the form marked Dirty, whether or not a record was found.
        mblnDirty = Modified.Dirty

    End Sub


    ''' <summary>
    ''' Shows or hides the purchase date label and box together. It is passed True for FINTYPE2 and
    ''' False for FINTYPE3.
    ''' </summary>
    Private Sub gs_RefreshFormShowCAControl(ByRef blnShow As Boolean)

        lblDatePurchase.Visible = blnShow
        txtDatePurchase.Visible = blnShow

    End Sub


    ''' <summary>
    ''' When checked, the asset item list is filled straight away and the type, main and sub
    ''' category boxes are disabled. When unchecked, the pickers cascade: each level is filled and
    ''' enabled only if the level above has text. For example, with an asset type but no main
    ''' category, the main list is filled and enabled, but the sub category box is disabled.
    ''' </summary>
    Private Sub chkFilterOption_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFilterOption.CheckedChanged

        mdiMain.ErrorProvider.Clear()

        If chkFilterOption.Checked = True Then

            cboAssetType.Enabled = False
            cboMainCat.Enabled = False
            cboSubCat.Enabled = False
            cboAssetItem.Enabled = True
            pclsTrxAREntry.gf_AssetItem(cboAssetItem, chkFilterOption, cboSubCat)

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
                pclsTrxAREntry.gf_AssetItem(cboAssetItem, chkFilterOption, cboSubCat)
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

        ' Clearing the details sets chkClawback to False and chkClassDisposalItem to True. Without
        ' this flag, their handlers would mark the form dirty.
        blnFormLoad = True

        ' These tests match gs_RefreshForm: the details are kept only when a refresh would show a
        ' panel, and cleared otherwise.
        If sTypeOFFinance = "FINTYPE3" And cboPeriod.Text.Trim <> "" Then
            'Nothing is required.

        ElseIf sTypeOFFinance = "FINTYPE2" Then
            If cboCAItem.Text.Trim <> "" And cboPeriod.Text.Trim <> "" Then
                'Nothing is required.

            Else

                gs_ClearFormDetail()

            End If
        Else

            gs_ClearFormDetail()

        End If

        blnFormLoad = False

        mblnDirty = Modified.Dirty

    End Sub

    Private Sub chkClawback_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkClawback.CheckedChanged
        ' Changes made by code while blnFormLoad is raised are ignored. Only a user change marks
        ' the form dirty.
        If blnFormLoad = False Then
            mblnDirty = Modified.Dirty

            mdiMain.ErrorProvider.Clear()
            If sTypeOFFinance = "FINTYPE2" Then
                ps_ComputeTotalClawBack()
            End If

        End If
    End Sub

    Private Sub chkClassDisposalItem_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkClassDisposalItem.CheckedChanged
        If blnFormLoad = False Then
            mblnDirty = Modified.Dirty

            mdiMain.ErrorProvider.Clear()
        End If
    End Sub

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
        ' If the box was unchecked, this assignment raises chkFilterOption_CheckedChanged, which
        ' runs its cascade and leaves blnFormLoad False before returning.
        chkFilterOption.Checked = True
        cboCAItem.Text = ""
        cboCAItem.Enabled = False
        lblTypeFinance.Visible = True
        txtTypeFinance.Visible = True
        txtTypeFinance.Text = ""
        sTypeOFFinance = ""
        lblDatePurchase.Visible = True
        txtDatePurchase.Visible = True
        txtDatePurchase.Text = ""

        ' This runs with cboAssetItem already emptied, so the detail clear also resets the CA
        ' item, the finance type and the purchase date.
        gs_ClearFormDetail()

    End Sub


    Private Sub gs_ClearFormDetail()

        ' The CA item, finance type and purchase date depend on the asset item, so they survive as
        ' long as an asset item is still chosen. Only the panels and amounts are reset.
        If cboAssetItem.Text.Trim = "" Then
            cboCAItem.Text = ""
            cboCAItem.Enabled = False
        End If

        If cboAssetItem.Text.Trim = "" Then
            lblTypeFinance.Visible = True
            txtTypeFinance.Visible = True
            txtTypeFinance.Text = ""
            sTypeOFFinance = ""
            lblDatePurchase.Visible = True
            txtDatePurchase.Visible = True
            txtDatePurchase.Text = ""
        End If


        pnlData.Visible = False
        pnlOwn.Visible = False
        pnlFinanceLease.Visible = False

        chkClawback.Checked = False
        chkClawback.Visible = True
        ' New entries default to a class disposal item.
        chkClassDisposalItem.Checked = True
        txtRemarks.Text = ""

        ' The amount boxes are reset to the text "0" rather than an empty string.
        txtDisposalProceedQualifying.Text = "0"
        txtDisposalProceedNonQualifying.Text = "0"
        txtDisposalProceedTotal.Text = "0"
        txtCostQualifying.Text = "0"
        txtCostNonQualifying.Text = "0"
        txtCostTotal.Text = "0"
        txtADQualifying.Text = "0"
        txtADNonQualifying.Text = "0"
        txtADTotal.Text = "0"
        txtNetCarryAmountQualifying.Text = "0"
        txtNetCarryAmountNonQualifying.Text = "0"
        txtNetCarryAmountTotal.Text = "0"
        txtGainLossDispQualifying.Text = "0"
        txtGainLossDispNonQualifying.Text = "0"
        txtGainLossDispTotal.Text = "0"

        txtTWDV.Text = "0"
        txtNotionalAllowance.Text = "0"
        txtCapitalAllowanceClaimed.Text = "0"
        txtBABC.Text = "0"
        txtFLCreditor.Text = "0"
        txtFLCALessNetCarry.Text = "0"

    End Sub

    Private Sub dgvSummary_labelAdd() Handles dgvSummary.labelAdd_Click

        'Set for dirty purpose and retrieve data callback

        blnFormLoad = True
        With pclsTrxARDisposal
            .gf_ClearFormVer2(Me)
            gs_ClearForm()
            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboAssetType)
        End With
        blnFormLoad = False

        ' YEAR transaction years start at the asset type, and any other type starts at the period.
        If gTransactionYearType = "YEAR" Then
            cboAssetType.Focus()
        Else
            cboPeriod.Focus()
        End If



        ' A new entry starts Clean, even though the clear and re-initialise changed many controls.
        mblnDirty = Modified.Clean

        tabInfomation.SelectTab("tabpDetails")

    End Sub

    Private Sub dgvSummary_DoubleClick() Handles dgvSummary.DGV_Ext_CellDoubleClick

        ' An empty grid has no current row to read, so the handler returns.
        If dgvSummary.dgvData.RowCount <= 0 Then
            Exit Sub
        End If

        ' The record key comes from the Fin_AR_Disposal_Code cell of the current row. The row
        ' index is kept in iCurRow.
        sFinCode = dgvSummary.dgvData.CurrentRow.Cells("Fin_AR_Disposal_Code").Value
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

        If dgvSummary.lblFilter.Text <> "" Then

            ' An empty label and the dotted placeholder both mean there is no filter, so lFilter
            ' keeps the last real filter text for TabInfomation_Click to reapply.
            If dgvSummary.lblFilter.Text <> ".........." Then
                lFilter = dgvSummary.lblFilter.Text
            End If

        End If
        iDeleteDirty = 1

        ' Loading a record leaves the form Clean, and iDeleteDirty is set to 1 without checking
        ' whether the retrieve succeeded.
        mblnDirty = Modified.Clean

    End Sub


    Private Sub tabpDetails_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabpDetails.Leave

        ' An iClickTime of 1 skips the save prompt entirely.
        If iClickTime = 1 Then
            Exit Sub
        End If
        ' Only when the tab control itself has focus, that is, when the user is switching tabs.
        ' Yes saves and starts a new entry. Cancel keeps the edits. Any other answer discards the
        ' changes and resets the form.
        If Me.tabInfomation.Focused = True Then
            Dim dlgCloseResult As DialogResult = gf_CloseForm(mblnDirty)
            If dlgCloseResult = Windows.Forms.DialogResult.Yes Then
                tlbBsForm_ToolBarbtnSaveNNew_Click()
            ElseIf dlgCloseResult <> Windows.Forms.DialogResult.Cancel Then
                blnFormLoad = True
                pclsTrxARDisposal.gf_ClearFormVer2(Me)
                gs_ClearForm()
                pclsTrxARDisposal.gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboAssetType)
                blnFormLoad = False
                mblnDirty = Modified.Clean
            End If

        End If

    End Sub

    Private Sub TabInfomation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabInfomation.Click

        ' Index 0 is the summary tab. While edits are unsaved, the user is sent back to the
        ' details tab.
        If tabInfomation.SelectedIndex = 0 Then
            If mblnDirty <> Modified.Clean Then
                tabInfomation.SelectTab("tabpDetails")
                Exit Sub
            End If

            blnFormLoad = True
            pclsTrxARDisposal.gf_ClearFormVer2(Me)
            gs_ClearForm()
            pclsTrxARDisposal.gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboAssetType)
            blnFormLoad = False
            mdiMain.ErrorProvider.Clear()


            mblnDirty = Modified.Clean
            iDeleteDirty = 0
            'Always Filter
            If lFilter = "" Or lFilter = ".........." Then
                Exit Sub
            End If

            dtTable = dgvSummary.dgvData.DataSource
            ' The first and last columns are skipped. Each string column in between sets a LIKE
            ' filter with single quotes doubled, so a'b becomes '%a''b%'. The loop stops at the
            ' first column with a positive MaxLength whose current view has rows. If no column
            ' qualifies, the filter from the last string column checked stays on the view.
            For iColumn As Integer = 1 To dtTable.Columns.Count - 2
                If dtTable.Columns(iColumn).DataType.Equals(GetType(String)) Then
                    dtTable.DefaultView.RowFilter = "" & dtTable.Columns(iColumn).ColumnName & " Like '%" & lFilter.Replace("'", "''") & "%'"
                End If
                If dtTable.Columns(iColumn).MaxLength > 0 Then
                    If dtTable.DefaultView.Count > 0 Then
                        dgvSummary.dgvData.DataSource = dtTable
                        Exit For
                    End If
                End If
            Next

        Else
            If gTransactionYearType = "YEAR" Then
                cboAssetType.Focus()
            Else
                cboPeriod.Focus()
            End If

            mblnDirty = Modified.Clean

            ' Leaving the summary tab records its filter label unless it is the placeholder.
            If dgvSummary.lblFilter.Text = ".........." Then
                Exit Sub
            Else
                lFilter = dgvSummary.lblFilter.Text
            End If

        End If

    End Sub

    Private Sub tlbBsForm_ToolBarbtnSaveNClose_Click() Handles tlbBsForm.ToolBarbtnSaveNClose_Click

        With pclsTrxARDisposal

            ' The security check runs first. A failure, a failed validation or a failed save all
            ' end at NormalExit, leaving the form open with its dirty state unchanged.
            If .gf_ValidateUserSecurities(True) = False Then GoTo NormalExit

            If .gf_Validate(mdiMain.ErrorProvider, sFinCode, _
                    chkFilterOption, cboPeriod, cboAssetType, cboMainCat, _
                    cboSubCat, cboAssetItem, cboCAItem, _
                    txtADQualifying, txtCostQualifying, _
                    txtADNonQualifying, txtCostNonQualifying, _
                    sTypeOFFinance, txtTWDV, txtCapitalAllowanceClaimed, _
                    txtFLCreditor, txtCostTotal) = True Then

                If .gf_SaveRecord(sFinCode, cboPeriod, sTypeOFFinance, _
                            cboAssetItem, cboCAItem, txtRemarks, chkClawback, _
                            txtDisposalProceedQualifying, txtDisposalProceedNonQualifying, _
                            txtCostQualifying, txtCostNonQualifying, _
                            txtADQualifying, txtADNonQualifying, _
                            txtTWDV, txtNotionalAllowance, txtFLCreditor, _
                            chkClassDisposalItem, txtTypeFinance, Me.Name) = True Then

                    ' Marking the form Clean before Close means no unsaved-changes prompt is
                    ' raised for a record that was just saved.
                    mblnDirty = Modified.Clean

                    Me.Close()
                End If

            End If

        End With

NormalExit:
    End Sub

End Class
