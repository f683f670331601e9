' Edits one deduction record per business source and period, built from a historical adjustment,
' current, forfeited and utilised amounts plus remarks. The form shows a carried-forward balance
' and saves, deletes and steps through the records listed in the dgvSummary grid. Loading a record
' follows two routes: changing the period or business source calls gs_RefreshForm, while picking a
' grid row or stepping up and down calls RetrieveFormData. Both routes end in ps_ComputeTotal. The
' flags blnFormLoad, blnDoubleClick and iClickTime are shared by all these paths and let
' programmatic text changes and closing skip the dirty-marking and save-prompt handlers.
Imports VB = Microsoft.VisualBasic
Public Class Trx_AR_IndustrialAdjAllowance_Deduct

    Private pclsTrxARIndustrialAdjAllowanceDeduct As New clsTrxARIndustrialAdjAllowanceDeduct
    ''' <summary>
    ''' Records whether the form has unsaved edits; the close, navigate and tab-leave prompts all
    ''' read it to decide whether to ask about saving.
    ''' </summary>
    Private mblnDirty As Modified
    ''' <summary>
    ''' Key of the record being edited; it is empty for a new record, and gf_SaveRecord and
    ''' gf_DeleteRecord use it to tell an update from an insert.
    ''' </summary>
    Dim sFinCode As String = ""
    ''' <summary>
    ''' Index in dgvSummary.dgvData of the record last opened, used by NavigateUp and NavigateDown
    ''' as the starting point for stepping.
    ''' </summary>
    Dim iCurRow As Integer
    ''' <summary>
    ''' Set to 1 while the form is closing so that tabpDetails_Leave does not show a second save
    ''' prompt; reset to 0 when the close is cancelled or the close button handler finishes.
    ''' </summary>
    Private iClickTime As Integer
    ''' <summary>
    ''' Passed to clsData.gf_DeleteInfo: 1 when a stored record is loaded, 0 for a blank or new
    ''' entry.
    ''' </summary>
    Private iDeleteDirty As Integer
    ''' <summary>
    ''' While True, the TextChanged handlers do not mark the form dirty or recompute totals, so that
    ''' filling or clearing fields from code does not count as a user edit.
    ''' </summary>
    Private blnFormLoad As Boolean = True
    ''' <summary>
    ''' True only while RetrieveFormData runs; gs_RefreshForm checks it so that it leaves
    ''' blnFormLoad under the control of whichever caller is loading the record.
    ''' </summary>
    Private blnDoubleClick As Boolean = True
    Dim dsData As New DataGridView
    ''' <summary>
    ''' Last filter text taken from dgvSummary.lblFilter; the placeholder ".........." counts as no
    ''' filter and is never stored here.
    ''' </summary>
    Dim lFilter As String
    Dim dtTable As DataTable

    ''' <summary>
    ''' Yes saves before closing, and a failed permission check, validation or save cancels the
    ''' close so the edits are not lost. No lets the form close without saving, and Cancel keeps it
    ''' open.
    ''' </summary>
    Private Sub Trx_AR_IndustrialAdjAllowance_Deduct_FormClosing(ByVal sender As Object, _
                    ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        iClickTime = 1
        Select Case clsData.gf_CloseForm2(Me, mblnDirty)
            Case Windows.Forms.DialogResult.Yes

                With pclsTrxARIndustrialAdjAllowanceDeduct
                    If .gf_ValidateUserSecurities() Then
                        If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) Then
                            If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtHistoricalAdjustment, txtCurrent, txtCurrentAmtForfeited, txtUtilised, txtRemarks, Name) Then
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

            ' No falls through with e.Cancel left False, so the form closes and discards the
            ' edits.
            Case Windows.Forms.DialogResult.No
            Case Windows.Forms.DialogResult.Cancel
                iClickTime = 0
                e.Cancel = True
        End Select
    End Sub
    ''' <summary>
    ''' Sets field lengths, fills the summary grid and lookups, then clears the detail fields.
    ''' blnFormLoad is turned off before gs_ClearForm, and mblnDirty is set to Clean afterwards, so
    ''' the form opens without pending edits.
    ''' </summary>
    Private Sub Trx_AR_IndustrialAdjAllowance_Deduct_Load(ByVal sender As System.Object, _
                   ByVal e As System.EventArgs) Handles MyBase.Load

        With pclsTrxARIndustrialAdjAllowanceDeduct
            .gf_SetMaxlengthVer2(Me, "Trx_AR_IndustrialAdjAllowance_Deduct")
            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
        End With

        ' In YEAR mode the period is not chosen by the user, so focus starts on the business
        ' source and Save-and-New is hidden. In any other mode focus starts on the period lookup.
        If gTransactionYearType = "YEAR" Then
            cboBizSource.Focus()
            tlbBsForm.ShowSaveNNewButton = False
        Else
            cboPeriod.Focus()
        End If
        blnFormLoad = False
        blnDoubleClick = False
        gs_ClearForm()
        mblnDirty = Modified.Clean

    End Sub
    ''' <summary>
    ''' Checks view permission once the form is visible and closes it if permission is refused; the
    ''' FormClosing handler then sees a clean form and closes without prompting.
    ''' </summary>
    Private Sub Trx_AR_IndustrialAdjAllowance_Deduct_Shown(ByVal sender As System.Object, _
                     ByVal e As System.EventArgs) Handles MyBase.Shown
        If clsData.gf_ValidateAllowViewForm("MultiTaxIncentive", clsData.UserGroupId, False) = False Then
            Me.Close()
        End If
    End Sub


    ''' <summary>
    ''' Hides the key and row-number columns so the business source lookup lists only columns that
    ''' describe each source.
    ''' </summary>
    Private Sub cboBizSource_DataCompleteBinding(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboBizSource.DataCompleteBinding
        With cboBizSource.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_BizSource_Code").Visible = False
            .Columns("RowNo").Visible = False
        End With
    End Sub
    ''' <summary>
    ''' Relabels the FiscalMonth column as "Period" in the period lookup.
    ''' </summary>
    Private Sub cboPeriod_DataCompleteBinding(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboPeriod.DataCompleteBinding
        With Me.cboPeriod.frmLookUpDGV.dgvLookUp
            .Columns("FiscalMonth").HeaderText = "Period"
            .Columns("FiscalMonth").Width = 150
        End With
    End Sub

    ''' <summary>
    ''' Either lookup changing reloads the detail panel, so the two lookups together select the
    ''' record being edited.
    ''' </summary>
    Private Sub cboLookUp_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboBizSource.TextChanged, cboPeriod.TextChanged
        gs_RefreshForm()

    End Sub
    ''' <summary>
    ''' Loads the detail panel for the chosen business source and period, or clears it if either one
    ''' is blank. The historical adjustment field is shown only in YEAR mode or for period "1". The
    ''' record key is looked up first, then the current amounts and the brought-forward balances are
    ''' filled in, and the totals are recomputed.
    ''' </summary>
    Private Sub gs_RefreshForm()
        ' Outside RetrieveFormData, blnFormLoad is held True during the reload so that the
        ' TextChanged handlers do not fire on the values written here; during RetrieveFormData the
        ' caller's setting is kept.
        If blnDoubleClick = False Then
            blnFormLoad = True
        End If
        mdiMain.ErrorProvider.Clear()
        If cboBizSource.Text.Trim <> "" And cboPeriod.Text.Trim <> "" Then
            gs_ClearFormDetail()
            pnlData.Visible = True

            If gTransactionYearType = "YEAR" Then
                gs_RefreshFormShowHistAdjControl()
            ElseIf cboPeriod.Text = "1" Then
                gs_RefreshFormShowHistAdjControl()
            End If

            Dim sPeriod As String = cboPeriod.Text

            With pclsTrxARIndustrialAdjAllowanceDeduct
                .gf_RetrieveRecord(sFinCode, sPeriod, cboBizSource)

                ' A non-empty sFinCode after the lookup means a stored record exists for this
                ' source and period, which allows a delete.
                If sFinCode <> "" Then
                    iDeleteDirty = 1
                Else
                    iDeleteDirty = 0
                End If

                .gs_RetrieveRecordIncludeBalBF(cboBizSource, sPeriod, txtNetAdjIncome, txtBalanceBF, txtHistoricalAdjustment, _
                                               txtCurrent, txtCurrentAmtForfeited, txtUtilised, txtBFCurrent, txtBFAmtForfeited, txtBFUtilised, _
                                               txtRemarks)
            End With
            ps_ComputeTotal()
        Else
            gs_ClearFormDetail()
        End If
        If blnDoubleClick = False Then
            blnFormLoad = False
        End If
        ' Every change to either lookup leaves the form Dirty, even when the panel was only
        ' cleared, so closing or navigating away will prompt.
        mblnDirty = Modified.Dirty
    End Sub
    Private Sub gs_RefreshFormShowHistAdjControl()
        lblHistoricalAdjustment.Visible = True
        txtHistoricalAdjustment.Visible = True
    End Sub
    ''' <summary>
    ''' Resets the key and business source as well as the details, so a later save creates a new
    ''' record. Clearing cboBizSource fires cboLookUp_TextChanged, which runs gs_RefreshForm.
    ''' </summary>
    Private Sub gs_ClearForm()
        sFinCode = ""
        iDeleteDirty = 0
        cboBizSource.Text = ""
        gs_ClearFormDetail()
    End Sub
    ''' <summary>
    ''' Hides the panel and zeroes every amount and total; the historical adjustment field is hidden
    ''' again until gs_RefreshForm shows it for YEAR mode or period "1".
    ''' </summary>
    Private Sub gs_ClearFormDetail()
        pnlData.Visible = False
        txtNetAdjIncome.Text = "0"

        lblHistoricalAdjustment.Visible = False
        With txtHistoricalAdjustment
            .Visible = False
            .Text = "0"
            .Enabled = True
            .ReadOnly = False
        End With
        txtBalanceBF.Text = "0"
        txtTotal.Text = "0"

        txtBFCurrent.Text = "0"
        txtCurrent.Text = "0"
        txtCurrentTotal.Text = "0"

        txtBFAmtForfeited.Text = "0"
        txtCurrentAmtForfeited.Text = "0"
        txtTotalAmtForfeited.Text = "0"

        txtTotal2.Text = "0"

        txtBFUtilised.Text = "0"
        txtUtilised.Text = "0"
        txtTotalUtilised.Text = ""

        txtBalanceCF.Text = "0"

        txtRemarks.Text = ""
    End Sub

    ''' <summary>
    ''' Starts a new entry from the summary grid. blnFormLoad is held True while the form is cleared
    ''' and the grid and lookups are reloaded, and the user is then moved to the details tab with a
    ''' clean form.
    ''' </summary>
    Private Sub dgvSummary_labelAdd() Handles dgvSummary.labelAdd_Click
        blnFormLoad = True
        With pclsTrxARIndustrialAdjAllowanceDeduct
            .gf_ClearFormVer2(Me)
            gs_ClearForm()
            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
        End With
        blnFormLoad = False
        If gTransactionYearType = "YEAR" Then
            cboBizSource.Focus()
        Else
            cboPeriod.Focus()
        End If
        mblnDirty = Modified.Clean
        tabInfomation.SelectTab("tabpDetails")
    End Sub
    ''' <summary>
    ''' Opens the double-clicked summary row. The row's key and index are stored so that NavigateUp
    ''' and NavigateDown can step from this row later. If the grid has no rows nothing happens.
    ''' </summary>
    Private Sub dgvSummary_DoubleClick() Handles dgvSummary.DGV_Ext_CellDoubleClick
        If dgvSummary.dgvData.RowCount <= 0 Then
            Exit Sub
        End If
        sFinCode = dgvSummary.dgvData.CurrentRow.Cells("Fin_AR_IndustrialAdjAllowance_Deduct_Code").Value
        iCurRow = dgvSummary.dgvData.CurrentRow.Index
        blnFormLoad = True

        RetrieveFormData()


        blnFormLoad = False

        tabInfomation.SelectTab("tabpDetails")

        If gTransactionYearType = "YEAR" Then
            cboBizSource.Focus()
        Else
            cboPeriod.Focus()
        End If

        ' The current filter text is kept so that TabInfomation_Click can reapply it on return to
        ' the summary; an empty label or the placeholder leaves lFilter as it was.
        If dgvSummary.lblFilter.Text <> "" Then
            If dgvSummary.lblFilter.Text <> ".........." Then
                lFilter = dgvSummary.lblFilter.Text
            End If
        End If

        iDeleteDirty = 1
        mblnDirty = Modified.Clean

    End Sub
    ''' <summary>
    ''' Prompts to save when the details tab loses focus because the user clicked the tab strip. The
    ''' prompt is skipped while iClickTime is 1, which happens during closing.
    ''' </summary>
    Private Sub tabpDetails_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabpDetails.Leave

        If iClickTime = 1 Then
            Exit Sub
        End If

        ' Only a click on the tab strip itself prompts; focus moving elsewhere does not. Yes saves
        ' and starts a new entry, No resets the form, and Cancel leaves the edits in place.
        If tabInfomation.Focused Then
            Dim dlgResult As Windows.Forms.DialogResult = clsData.gf_CloseForm(mblnDirty)
            If dlgResult = Windows.Forms.DialogResult.Yes Then
                tlbBsForm_ToolBarbtnSaveNNew_Click()
            ElseIf dlgResult <> Windows.Forms.DialogResult.Cancel Then
                With pclsTrxARIndustrialAdjAllowanceDeduct
                    .gf_ClearFormVer2(Me)
                    gs_ClearForm()
                    .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
                End With
                mblnDirty = Modified.Clean
            End If
        End If
    End Sub
    ''' <summary>
    ''' Handles tab switches. Selecting the first tab with unsaved edits sends the user back to the
    ''' details tab. Otherwise selecting the first tab resets the form and reapplies the stored
    ''' filter, and selecting any other tab focuses the first lookup.
    ''' </summary>
    Private Sub TabInfomation_Click(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs) Handles tabInfomation.Click

        ' Pending edits block leaving; the user must save or discard them first through another
        ' path.
        If tabInfomation.SelectedIndex = 0 And mblnDirty = Modified.Dirty Then
            tabInfomation.SelectTab("tabpDetails")
            If gTransactionYearType = "YEAR" Then
                cboBizSource.Focus()
            Else
                cboPeriod.Focus()
            End If
            Exit Sub
        End If

        ' The form is reset with blnFormLoad held True, so clearing does not mark it dirty; then
        ' the grid's previous filter is restored.
        If tabInfomation.SelectedIndex = 0 Then
            blnFormLoad = True
            With pclsTrxARIndustrialAdjAllowanceDeduct
                .gf_ClearFormVer2(Me)
                gs_ClearForm()
                .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
            End With

            blnFormLoad = False

            mdiMain.ErrorProvider.Clear()
            mblnDirty = Modified.Clean
            iDeleteDirty = 0

            If lFilter = "" Or lFilter = ".........." Then
                Exit Sub
            End If

            dtTable = CType(dgvSummary.dgvData.DataSource, DataTable)

            Dim iCntr As Integer

            ' The loop skips the first and last columns. For each string column it filters the
            ' grid's view to rows containing the text, and it stops at the first column with a
            ' positive MaxLength whose filter matches any row. For example, a filter of AB'C gives
            ' the row filter "Name Like '%AB''C%'"; the quote is doubled because DataView filter
            ' strings use single quotes.
            For iCntr = 1 To dtTable.Columns.Count - 2

                If dtTable.Columns(iCntr).DataType.Equals(System.Type.GetType("System.String")) Then
                    dtTable.DefaultView.RowFilter = "" & dtTable.Columns(iCntr).ColumnName & " Like '%" & lFilter.Replace("'", "''") & "%'"
                End If

                If dtTable.Columns(iCntr).MaxLength > 0 Then
                    Dim bln As Boolean = dtTable.DefaultView.Count > 0
                    If bln Then
                        dgvSummary.dgvData.DataSource = dtTable
                        Exit For
                    End If
                End If
            Next iCntr
        Else
            ' The selected tab is not the first one: focus moves to the first lookup for the year
            ' type, the form is marked clean, and the grid's filter text is stored unless it is
            ' the placeholder.
            If gTransactionYearType = "YEAR" Then
                cboBizSource.Focus()
            Else
                cboPeriod.Focus()
            End If
            mblnDirty = Modified.Clean

            If dgvSummary.lblFilter.Text = ".........." Then
            Else
                lFilter = dgvSummary.lblFilter.Text
            End If

        End If
    End Sub

    ''' <summary>
    ''' Saves and closes. The form is marked Clean before Me.Close so that FormClosing does not
    ''' prompt again; any failed check leaves the form open with the edits intact.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNClose_Click() Handles tlbBsForm.ToolBarbtnSaveNClose_Click
        With pclsTrxARIndustrialAdjAllowanceDeduct
            If .gf_ValidateUserSecurities() Then
                If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) Then
                    If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtHistoricalAdjustment, txtCurrent, txtCurrentAmtForfeited, txtUtilised, txtRemarks, Name) Then
                        mblnDirty = Modified.Clean
                        Me.Close()
                    End If
                End If
            End If
        End With

    End Sub
    ''' <summary>
    ''' Saves, then clears the form and reloads the grid and lookups for a new entry. Nothing is
    ''' cleared unless the permission check, validation and save all succeed.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNNew_Click() Handles tlbBsForm.ToolBarbtnSaveNNew_Click
        With pclsTrxARIndustrialAdjAllowanceDeduct
            If .gf_ValidateUserSecurities() Then
                If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) Then
                    If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtHistoricalAdjustment, txtCurrent, txtCurrentAmtForfeited, txtUtilised, txtRemarks, Name) Then
                        .gf_ClearFormVer2(Me)
                        gs_ClearForm()
                        .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)

                        mblnDirty = Modified.Clean
                        If gTransactionYearType = "YEAR" Then
                            cboBizSource.Focus()
                        Else
                            cboPeriod.Focus()
                        End If
                    End If
                End If
            End If
        End With

    End Sub
    ''' <summary>
    ''' Deletes the loaded record after a permission check and a confirmation. On success the form
    ''' is reset and the summary tab is shown.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnDelete_Click() Handles tlbBsForm.ToolBarbtnDelete_Click
        With pclsTrxARIndustrialAdjAllowanceDeduct
            If .gf_ValidateUserSecurities(False) = True Then
                ' gf_DeleteInfo receives iDeleteDirty, which is 0 when no stored record is loaded.
                If clsData.gf_DeleteInfo(iDeleteDirty) = Windows.Forms.DialogResult.Yes Then
                    If .gf_DeleteRecord(sFinCode, Name) = True Then
                        .gf_ClearFormVer2(Me)
                        gs_ClearForm()
                        .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
                        mblnDirty = Modified.Clean
                        tabInfomation.SelectTab("tabpSummary")

                        If gTransactionYearType = "YEAR" Then
                            cboBizSource.Focus()
                        Else
                            cboPeriod.Focus()
                        End If
                    End If
                End If
            End If
        End With

    End Sub
    ''' <summary>
    ''' Closes through the toolbar. iClickTime is 1 while the prompt is open, so the details tab's
    ''' Leave handler does not prompt as well. Yes goes through Save-and-Close.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnClose_Click() Handles tlbBsForm.ToolBarbtnClose_Click
        iClickTime = 1
        Dim dlgResult As Windows.Forms.DialogResult = clsData.gf_CloseForm(Me, mblnDirty)
        If dlgResult = Windows.Forms.DialogResult.Yes Then
            tlbBsForm_ToolBarbtnSaveNClose_Click()
        ElseIf dlgResult = Windows.Forms.DialogResult.No Then
            mblnDirty = Modified.Clean
        End If
        ' Cleared only on No, then iClickTime is reset so the details tab prompts again
        ' on leave.
        iClickTime = 0
    End Sub
    ''' <summary>
    ''' Moves to the next grid row. If the prompt returns Yes, the current record is saved first and
    ''' the form reset, and a failed save stops the move; any other result moves without saving.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnDown_Click() Handles tlbBsForm.ToolBarbtnDown_Click

        With pclsTrxARIndustrialAdjAllowanceDeduct
            ' gf_NavigateRecord receives the dirty flag to decide whether to ask about saving.
            If clsData.gf_NavigateRecord(mblnDirty) = Windows.Forms.DialogResult.Yes Then
                If .gf_ValidateUserSecurities Then
                    If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) Then
                        If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtHistoricalAdjustment, txtCurrent, txtCurrentAmtForfeited, txtUtilised, txtRemarks, Name) Then
                            blnFormLoad = True
                            .gf_ClearFormVer2(Me)
                            gs_ClearForm()
                            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
                            NavigateDown()
                            blnFormLoad = False

                            If gTransactionYearType = "YEAR" Then
                                cboBizSource.Focus()
                            Else
                                cboPeriod.Focus()
                            End If
                        End If
                    End If
                End If
            Else
                ' blnFormLoad stays True while the next record loads so that filling its fields is
                ' not treated as an edit.
                blnFormLoad = True
                NavigateDown()
                blnFormLoad = False

                If gTransactionYearType = "YEAR" Then
                    cboBizSource.Focus()
                Else
                    cboPeriod.Focus()
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Moves to the previous grid row. It follows the same rules as tlbBsForm_ToolBarbtnDown_Click:
    ''' on Yes it saves first, and on any other result it moves without saving.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnUp_Click() Handles tlbBsForm.ToolBarbtnUp_Click

        With pclsTrxARIndustrialAdjAllowanceDeduct
            If clsData.gf_NavigateRecord(mblnDirty) = Windows.Forms.DialogResult.Yes Then
                If .gf_ValidateUserSecurities Then
                    If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) Then
                        If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtHistoricalAdjustment, txtCurrent, txtCurrentAmtForfeited, txtUtilised, txtRemarks, Name) Then
                            blnFormLoad = True
                            .gf_ClearFormVer2(Me)
                            gs_ClearForm()
                            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
                            NavigateUp()
                            blnFormLoad = False

                            If gTransactionYearType = "YEAR" Then
                                cboBizSource.Focus()
                            Else
                                cboPeriod.Focus()
                            End If
                        End If
                    End If
                End If
            Else
                blnFormLoad = True
                NavigateUp()
                blnFormLoad = False

                If gTransactionYearType = "YEAR" Then
                    cboBizSource.Focus()
                Else
                    cboPeriod.Focus()
                End If
            End If
        End With

    End Sub

    ''' <summary>
    ''' Loads the row above iCurRow. At row 0 nothing changes. iCurRow is decreased only after the
    ''' load succeeds, so an exception leaves it on the old row.
    ''' </summary>
    Private Sub NavigateUp()
        Dim sOldFinCode As String = sFinCode
        Try
            If iCurRow > 0 Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow - 1).Cells("Fin_AR_IndustrialAdjAllowance_Deduct_Code").Value
                RetrieveFormData()
                mblnDirty = Modified.Clean
                iCurRow = iCurRow - 1
            End If
        Catch ex As Exception
            ' Restores the previous key so that a later save or delete applies to the record still
            ' on screen, and clears blnDoubleClick, which RetrieveFormData may have left True.
            sFinCode = sOldFinCode
            blnDoubleClick = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the row below iCurRow. With 5 rows, iCurRow 4 is the last index (Count - 1), so
    ''' nothing changes there. The exception handling matches NavigateUp.
    ''' </summary>
    Private Sub NavigateDown()
        Dim sOldFinCode As String = sFinCode
        Try
            If iCurRow < dgvSummary.dgvData.Rows.Count - 1 Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow + 1).Cells("Fin_AR_IndustrialAdjAllowance_Deduct_Code").Value
                RetrieveFormData()
                mblnDirty = Modified.Clean
                iCurRow = iCurRow + 1
            End If
        Catch ex As Exception
            sFinCode = sOldFinCode
            blnDoubleClick = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the record whose key is in sFinCode into the lookups and fields. blnDoubleClick is
    ''' True during the load so that lookup changes it triggers leave blnFormLoad to the caller.
    ''' After a successful load the totals are recomputed and deletion is allowed.
    ''' </summary>
    Private Sub RetrieveFormData()

        blnDoubleClick = True

        With pclsTrxARIndustrialAdjAllowanceDeduct
            If .gf_RetrieveRecord(sFinCode, cboPeriod, cboBizSource) = True Then
                ps_ComputeTotal()
                iDeleteDirty = 1
            End If
        End With

        blnDoubleClick = False

    End Sub

    ''' <summary>
    ''' User edits to any editable amount mark the form dirty, clear earlier validation errors and
    ''' recompute all totals. Nothing happens while blnFormLoad is True.
    ''' </summary>
    Private Sub DataTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHistoricalAdjustment.TextChanged, _
            txtCurrent.TextChanged, txtCurrentAmtForfeited.TextChanged, txtUtilised.TextChanged

        If blnFormLoad = False Then
            mblnDirty = Modified.Dirty
            mdiMain.ErrorProvider.Clear()
            ps_ComputeTotal()
        End If
    End Sub

    ''' <summary>
    ''' Recomputes the derived totals from the displayed amounts. Later lines read earlier results
    ''' back from their text boxes, so the steps must stay in this order. Example: historical 100
    ''' plus brought-forward 400 gives a total of 500; current 200 + 300 = 500, less forfeited 50 +
    ''' 50 = 100, gives 400; utilised 100 + 150 = 250; balance carried forward = 500 + 400 - 250 =
    ''' 650.
    ''' </summary>
    Private Sub ps_ComputeTotal()
        Dim dTotal As Double
        dTotal = clsExtended.IsDBNumberNull(txtHistoricalAdjustment.Text) + clsExtended.IsDBNumberNull(txtBalanceBF.Text)
        txtTotal.Text = clsExtended.FormatNumber(dTotal)

        dTotal = clsExtended.IsDBNumberNull(txtBFCurrent.Text) + clsExtended.IsDBNumberNull(txtCurrent.Text)
        txtCurrentTotal.Text = clsExtended.FormatNumber(dTotal)

        dTotal = clsExtended.IsDBNumberNull(txtBFAmtForfeited.Text) + clsExtended.IsDBNumberNull(txtCurrentAmtForfeited.Text)
        txtTotalAmtForfeited.Text = clsExtended.FormatNumber(dTotal)

        ' The net current amount is the combined current total minus the combined forfeited total.
        dTotal = clsExtended.IsDBNumberNull(txtCurrentTotal.Text) - clsExtended.IsDBNumberNull(txtTotalAmtForfeited.Text)
        txtTotal2.Text = clsExtended.FormatNumber(dTotal)

        dTotal = clsExtended.IsDBNumberNull(txtBFUtilised.Text) + clsExtended.IsDBNumberNull(txtUtilised.Text)
        txtTotalUtilised.Text = clsExtended.FormatNumber(dTotal)


        ' The balance carried forward is the opening total plus the net current amount, minus all
        ' amounts utilised.
        dTotal = clsExtended.IsDBNumberNull(txtTotal.Text) + clsExtended.IsDBNumberNull(txtTotal2.Text) - clsExtended.IsDBNumberNull(txtTotalUtilised.Text)
        txtBalanceCF.Text = clsExtended.FormatNumber(dTotal)


    End Sub
    ''' <summary>
    ''' Remarks do not affect any total, so editing them only marks the form dirty and clears
    ''' validation errors; nothing happens while blnFormLoad is True.
    ''' </summary>
    Private Sub txtRemarks_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRemarks.TextChanged

        If blnFormLoad = False Then
            mblnDirty = Modified.Dirty
            mdiMain.ErrorProvider.Clear()

        End If
    End Sub

End Class
