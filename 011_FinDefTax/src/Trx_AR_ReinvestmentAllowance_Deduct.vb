''' <summary>
''' Data-entry form for reinvestment allowance deduction records, with a summary grid tab and a
''' details tab keyed by business source and period. Loading, validating, saving and deleting are
''' delegated to the helper instance, while the form tracks the current record key (sFinCode), its
''' grid row (iCurRow) and an unsaved-edit flag (mblnDirty). Every save path calls
''' gf_ValidateUserSecurities, then gf_Validate, then gf_SaveRecord, and stops at the first False.
''' The flags blnFormLoad and blnDoubleClick stop programmatic fills from counting as user edits.
''' Changing either lookup combo reloads the detail panel through gs_RefreshForm.
''' </summary>
Public Class Trx_AR_ReinvestmentAllowance_Deduct
    ''' <summary>
    ''' Single helper instance shared by every handler, so initialise, retrieve, save and delete all
    ''' act on the same object.
    ''' </summary>
    Private pclsTrxARReinvestmentAllowanceDeduct As New clsTrxARReinvestmentAllowanceDeduct

#Region "Declare Variables"
    ''' <summary>
    ''' Clean or Dirty. Close, tab-leave and navigation prompts depend on it, so every programmatic
    ''' reset sets it back to Clean afterwards.
    ''' </summary>
    Private mblnDirty As clsData.Modified
    ''' <summary>
    ''' Key of the record shown in the details tab. An empty string means no stored record is
    ''' loaded.
    ''' </summary>
    Private sFinCode As String = ""
    ''' <summary>
    ''' Index in dgvSummary.dgvData of the record shown. NavigateUp and NavigateDown step from it,
    ''' and gs_ClearForm does not reset it.
    ''' </summary>
    Private iCurRow As Integer
    ''' <summary>
    ''' Set to 1 while a close is in progress so tabpDetails_Leave skips its prompt, and set back to
    ''' 0 when the close is cancelled.
    ''' </summary>
    Private iClickTime As Integer
    ''' <summary>
    ''' Passed to gf_DeleteInfo. It is 1 when a stored record is loaded and 0 after a clear or a new
    ''' entry.
    ''' </summary>
    Private iDeleteDirty As Integer
    ''' <summary>
    ''' While True, the text-changed handlers ignore edits, so filling controls from code does not
    ''' mark the form Dirty.
    ''' </summary>
    Private blnFormLoad As Boolean = True
    ''' <summary>
    ''' True only while RetrieveFormData runs. gs_RefreshForm then leaves blnFormLoad to the caller
    ''' instead of toggling it.
    ''' </summary>
    Private blnDoubleClick As Boolean = True
    Private dsData As New DataGridView
    ''' <summary>
    ''' Last summary filter text, reapplied when returning to the summary tab. The placeholder
    ''' ".........." counts as no filter.
    ''' </summary>
    Private lFilter As String
    Private dtTable As DataTable
#End Region

#Region "Form Events"
    ''' <summary>
    ''' Choosing Yes runs the same security, validate and save chain as the toolbar. Any failure
    ''' cancels the close and resets iClickTime so tab-leave prompting works again. No closes
    ''' without saving, and Cancel keeps the form open.
    ''' </summary>
    Private Sub Trx_AR_ReinvestmentAllowance_Deduct_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        iClickTime = 1
        Select Case clsData.gf_CloseForm2(Me, mblnDirty)
            Case DialogResult.Yes
                If pclsTrxARReinvestmentAllowanceDeduct.gf_ValidateUserSecurities(True) Then
                    If pclsTrxARReinvestmentAllowanceDeduct.gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) Then
                        If pclsTrxARReinvestmentAllowanceDeduct.gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtHistoricalAdjustment, txtCurrent, txtCurrentAmtForfeited, txtUtilised, txtRemarks, Me.Name) Then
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
            Case DialogResult.No
            Case DialogResult.Cancel
                iClickTime = 0
                e.Cancel = True
        End Select
    End Sub

    ''' <summary>
    ''' Initialises lookups and the summary grid through the helper before clearing. gs_ClearForm
    ''' blanks cboBizSource, which fires gs_RefreshForm and marks the form Dirty, so the Clean reset
    ''' must come last.
    ''' </summary>
    Private Sub Trx_AR_ReinvestmentAllowance_Deduct_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        With pclsTrxARReinvestmentAllowanceDeduct
            .gf_SetMaxlengthVer2(Me, "Trx_AR_ReinvestmentAllowance_Deduct", Nothing)
            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
        End With

        ' In YEAR mode Save & New is hidden and focus starts on the business source instead of the
        ' period.
        If globalModule.gTransactionYearType = "YEAR" Then
            cboBizSource.Focus()
            Me.tlbBsForm.ShowSaveNNewButton = False
        Else
            cboPeriod.Focus()
        End If

        blnFormLoad = False
        blnDoubleClick = False
        gs_ClearForm()
        mblnDirty = clsData.Modified.Clean
    End Sub

    Private Sub Trx_AR_ReinvestmentAllowance_Deduct_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown

        ' Closes at once when the user's group may not view the "MultiTaxIncentive" form.
        ' mblnDirty is still Clean, so FormClosing should not ask to save.
        If clsData.gf_ValidateAllowViewForm("MultiTaxIncentive", clsData.UserGroupId, False) = False Then Me.Close()

    End Sub

    Private Sub cboBizSource_DataCompleteBinding(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboBizSource.DataCompleteBinding
        ' Hides the key and row-number columns of the business-source lookup once its grid has
        ' bound.
        With cboBizSource.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_BizSource_Code").Visible = False
            .Columns("RowNo").Visible = False
        End With
    End Sub

    Private Sub cboPeriod_DataCompleteBinding(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboPeriod.DataCompleteBinding
        With cboPeriod.frmLookUpDGV.dgvLookUp
            .Columns("FiscalMonth").HeaderText = "Period"
            .Columns("FiscalMonth").Width = 150
        End With
    End Sub

    ''' <summary>
    ''' A change in either combo reloads the details, so gs_RefreshForm also runs whenever code sets
    ''' these combo texts.
    ''' </summary>
    Private Sub cboLookUp_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPeriod.TextChanged, cboBizSource.TextChanged
        gs_RefreshForm()
    End Sub

#End Region

#Region "Forms Functions"
    ''' <summary>
    ''' Reloads the detail panel for the selected business source and period. Outside
    ''' RetrieveFormData it raises blnFormLoad itself so the fill is not treated as typing.
    ''' </summary>
    Private Sub gs_RefreshForm()
        If blnDoubleClick = False Then blnFormLoad = True
        mdiMain.ErrorProvider.Clear()
        Dim strFiscalMonth As String
        ' Both combos must be non-blank. Otherwise the detail is only cleared and the panel stays
        ' hidden.
        If cboBizSource.Text.Trim <> "" And cboPeriod.Text.Trim <> "" Then
            gs_ClearFormDetail()
            pnlData.Visible = True
            ' The historical adjustment field shows only in YEAR mode or when the period text is
            ' exactly "1". gs_ClearFormDetail hides it again on every reload.
            If gTransactionYearType = "YEAR" Then
                gs_RefreshFormShowHistAdjControl()
            ElseIf cboPeriod.Text = "1" Then
                gs_RefreshFormShowHistAdjControl()
            End If

            strFiscalMonth = cboPeriod.Text

            With pclsTrxARReinvestmentAllowanceDeduct
                .gf_RetrieveRecord(sFinCode, strFiscalMonth, cboBizSource)
                ' sFinCode is tested after the retrieve call. A non-empty key enables delete (1),
                ' an empty one disables it (0).
                If sFinCode <> "" Then iDeleteDirty = 1 Else iDeleteDirty = 0
                .gs_RetrieveRecordIncludeBalBF(cboBizSource, strFiscalMonth, txtStatutory, txtBalanceBF, txtHistoricalAdjustment, txtCurrent, txtCurrentAmtForfeited, txtUtilised, txtBFCurrent, txtBFAmtForfeited, txtBFUtilised, txtRemarks)
            End With
            ' Totals are recomputed from the freshly loaded values because blnFormLoad kept
            ' DataTextChanged from doing it during the fill.
            ps_ComputeTotal()
        Else
            gs_ClearFormDetail()
        End If
        If blnDoubleClick = False Then blnFormLoad = False
        ' Always ends Dirty, even when only clearing, so callers wanting a clean state reset
        ' mblnDirty after calling this.
        mblnDirty = clsData.Modified.Dirty
    End Sub


    Private Sub gs_RefreshFormShowHistAdjControl()
        lblHistoricalAdjustment.Visible = True
        txtHistoricalAdjustment.Visible = True
    End Sub

    ''' <summary>
    ''' Clearing cboBizSource fires gs_RefreshForm. With the source blank, that path only clears the
    ''' detail, but it leaves mblnDirty Dirty.
    ''' </summary>
    Private Sub gs_ClearForm()
        sFinCode = ""
        iDeleteDirty = 0
        cboBizSource.Text = ""
        gs_ClearFormDetail()
    End Sub

    ''' <summary>
    ''' Resets every amount to "0" and hides the panel and historical adjustment. gs_RefreshForm
    ''' shows them again when a source and period are chosen.
    ''' </summary>
    Private Sub gs_ClearFormDetail()
        pnlData.Visible = False
        txtStatutory.Text = "0"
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

#End Region

#Region "Summary Function"
#Region "Summary Control"


    ''' <summary>
    ''' Starts a new entry. blnFormLoad stays True across clearing and reinitialising so no control
    ''' change counts as an edit.
    ''' </summary>
    Private Sub dgvSummary_labelAdd() Handles dgvSummary.labelAdd_Click
        blnFormLoad = True

        'Clear Form variables and controls
        With pclsTrxARReinvestmentAllowanceDeduct
            .gf_ClearFormVer2(Me)
            gs_ClearForm()
            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
        End With
        blnFormLoad = False

        If globalModule.gTransactionYearType = "YEAR" Then
            cboBizSource.Focus()
        Else
            cboPeriod.Focus()
        End If

        mblnDirty = clsData.Modified.Clean
        tabInfomation.SelectTab("tabpDetails")
    End Sub

    ''' <summary>
    ''' Loads the double-clicked summary row. Its row index is kept for Up and Down navigation, and
    ''' the current grid filter is kept unless it is the placeholder.
    ''' </summary>
    Private Sub dgvSummary_DoubleClick() Handles dgvSummary.DGV_Ext_CellDoubleClick
        If dgvSummary.dgvData.RowCount <= 0 Then Exit Sub

        ' Reads the key column of the current row. The RowCount guard above prevents reading from
        ' an empty grid.
        sFinCode = dgvSummary.dgvData.CurrentRow.Cells("Fin_AR_ReinvestmentAllowance_Deduct_Code").Value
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

        If dgvSummary.lblFilter.Text <> "" Then
            If dgvSummary.lblFilter.Text <> ".........." Then lFilter = dgvSummary.lblFilter.Text
        End If
        ' Enables delete and marks the form Clean even if RetrieveFormData's retrieve returned
        ' False.
        iDeleteDirty = 1
        mblnDirty = clsData.Modified.Clean

    End Sub
#End Region

#Region "Tab Control"

    Private Sub tabpDetails_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabpDetails.Leave
        ' During a close, the close handlers own the save prompt, so leaving the tab must not
        ' prompt a second time.
        If iClickTime = 1 Then Exit Sub
        ' Prompting happens only when the tab strip itself has focus. Yes saves and starts a new
        ' entry; Cancel keeps the detail; any other answer discards it.
        If tabInfomation.Focused Then
            Dim dlgResult As DialogResult = clsData.gf_CloseForm(mblnDirty)
            If dlgResult = DialogResult.Yes Then
                tlbBsForm_ToolBarbtnSaveNNew_Click()
            ElseIf dlgResult <> DialogResult.Cancel Then
                With pclsTrxARReinvestmentAllowanceDeduct
                    .gf_ClearFormVer2(Me)
                    gs_ClearForm()
                    .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
                End With
                mblnDirty = clsData.Modified.Clean
            End If
        End If
    End Sub

    Private Sub TabInfomation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabInfomation.Click
        Dim i As Integer

        ' Index 0 is the summary tab. While edits are unsaved, the user is sent back to the
        ' details tab instead.
        If tabInfomation.SelectedIndex = 0 Then
            If mblnDirty = clsData.Modified.Dirty Then
                tabInfomation.SelectTab("tabpDetails")
                Exit Sub
            End If
            blnFormLoad = True

            With pclsTrxARReinvestmentAllowanceDeduct
                .gf_ClearFormVer2(Me)
                gs_ClearForm()
                .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
            End With
            blnFormLoad = False

            'load Filter Values
            mdiMain.ErrorProvider.Clear()
            mblnDirty = clsData.Modified.Clean
            iDeleteDirty = 0
            ' Nothing to reapply when no filter was captured or only the placeholder was.
            If lFilter = "" Or lFilter = ".........." Then Exit Sub

            dtTable = CType(dgvSummary.dgvData.DataSource, DataTable)
            ' Checks columns 1 to Count-2, skipping the first and last. Only string columns get a
            ' RowFilter. For example, filter A'B becomes Like '%A''B%', with quotes doubled for
            ' the filter syntax.
            For i = 1 To dtTable.Columns.Count - 2
                If dtTable.Columns(i).DataType.Equals(GetType(System.String)) Then dtTable.DefaultView.RowFilter = "" & dtTable.Columns(i).ColumnName & " Like '%" & lFilter.Replace("'", "''") & "%'"

                ' Stops at the first column with a MaxLength whose filtered view has rows. A
                ' non-string column keeps whatever RowFilter the previous column set.
                If dtTable.Columns(i).MaxLength > 0 Then
                    If dtTable.DefaultView.Count > 0 Then
                        dgvSummary.dgvData.DataSource = dtTable
                        Exit For
                    End If
                End If
            Next
        Else
            ' Entering the details tab marks it Clean and captures the summary filter unless it is
            ' still the placeholder.
            If gTransactionYearType = "YEAR" Then
                cboBizSource.Focus()
            Else
                cboPeriod.Focus()
            End If
            mblnDirty = clsData.Modified.Clean
            If dgvSummary.lblFilter.Text = ".........." Then Exit Sub
            lFilter = dgvSummary.lblFilter.Text
        End If
    End Sub

#End Region
#End Region

#Region "ToolBar Events"
    ''' <summary>
    ''' Sets mblnDirty Clean before Close, so FormClosing sees no unsaved edits. Any failed step
    ''' leaves the form open with the user's input intact.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNClose_Click() Handles tlbBsForm.ToolBarbtnSaveNClose_Click
        If pclsTrxARReinvestmentAllowanceDeduct.gf_ValidateUserSecurities(True) Then

            If pclsTrxARReinvestmentAllowanceDeduct.gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) Then

                If pclsTrxARReinvestmentAllowanceDeduct.gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtHistoricalAdjustment, txtCurrent, txtCurrentAmtForfeited, txtUtilised, txtRemarks, Me.Name) Then
                    mblnDirty = clsData.Modified.Clean
                    Me.Close()
                End If

            End If
        End If

    End Sub


    ''' <summary>
    ''' After a successful save, clears and reinitialises for the next entry. Nothing changes on
    ''' failure.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNNew_Click() Handles tlbBsForm.ToolBarbtnSaveNNew_Click

        If pclsTrxARReinvestmentAllowanceDeduct.gf_ValidateUserSecurities(True) Then
            If pclsTrxARReinvestmentAllowanceDeduct.gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) Then
                If pclsTrxARReinvestmentAllowanceDeduct.gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtHistoricalAdjustment, txtCurrent, txtCurrentAmtForfeited, txtUtilised, txtRemarks, Me.Name) Then

                    With pclsTrxARReinvestmentAllowanceDeduct
                        .gf_ClearFormVer2(Me)
                        gs_ClearForm()
                        .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
                    End With
                    mblnDirty = clsData.Modified.Clean

                    If globalModule.gTransactionYearType = "YEAR" Then
                        cboBizSource.Focus()
                    Else
                        cboPeriod.Focus()
                    End If

                End If
            End If
        End If


    End Sub

    Private Sub tlbBsForm_ToolBarbtnDelete_Click() Handles tlbBsForm.ToolBarbtnDelete_Click
        ' Delete passes False to the security check, where save paths pass True. gf_DeleteInfo is
        ' given iDeleteDirty, which is 0 when no stored record is loaded.
        If pclsTrxARReinvestmentAllowanceDeduct.gf_ValidateUserSecurities(False) Then
            If clsData.gf_DeleteInfo(iDeleteDirty, False) = DialogResult.Yes Then
                If pclsTrxARReinvestmentAllowanceDeduct.gf_DeleteRecord(sFinCode, Me.Name) Then
                    With pclsTrxARReinvestmentAllowanceDeduct
                        .gf_ClearFormVer2(Me)
                        gs_ClearForm()
                        .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
                    End With
                    mblnDirty = clsData.Modified.Clean

                    ' After a delete the user returns to the summary tab, which the helper
                    ' reinitialised just before.
                    tabInfomation.SelectTab("tabpSummary")

                    If globalModule.gTransactionYearType = "YEAR" Then
                        cboBizSource.Focus()
                    Else
                        cboPeriod.Focus()
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub tlbBsForm_ToolBarbtnClose_Click() Handles tlbBsForm.ToolBarbtnClose_Click
        ' iClickTime is raised around the prompt so tabpDetails_Leave stays silent, then lowered
        ' so later tab changes prompt again if the form stays open.
        iClickTime = 1
        Select Case clsData.gf_CloseForm(Me, mblnDirty)
            Case DialogResult.Yes
                tlbBsForm_ToolBarbtnSaveNClose_Click()
            Case DialogResult.No
                mblnDirty = clsData.Modified.Clean
        End Select
        iClickTime = 0
    End Sub

    Private Sub tlbBsForm_ToolBarbtnDown_Click() Handles tlbBsForm.ToolBarbtnDown_Click
        ' Yes saves first and moves only if the save succeeds. Any other answer moves without
        ' saving.
        If clsData.gf_NavigateRecord(mblnDirty) = DialogResult.Yes Then
            If pclsTrxARReinvestmentAllowanceDeduct.gf_ValidateUserSecurities(True) Then
                If pclsTrxARReinvestmentAllowanceDeduct.gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) Then
                    If pclsTrxARReinvestmentAllowanceDeduct.gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtHistoricalAdjustment, txtCurrent, txtCurrentAmtForfeited, txtUtilised, txtRemarks, Me.Name) Then
                        blnFormLoad = True
                        'Clear Form variables and controls
                        With pclsTrxARReinvestmentAllowanceDeduct
                            .gf_ClearFormVer2(Me)
                            ' gs_ClearForm does not reset iCurRow, so NavigateDown still steps
                            ' from the row shown before the clear.
                            gs_ClearForm()
                            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
                        End With

                        ' blnFormLoad is still True here, so the retrieve inside NavigateDown does
                        ' not mark the form Dirty.
                        NavigateDown()
                        blnFormLoad = False

                        If globalModule.gTransactionYearType = "YEAR" Then
                            cboBizSource.Focus()
                        Else
                            cboPeriod.Focus()
                        End If
                    End If
                End If
            End If
        Else
            blnFormLoad = True
            MyClass.NavigateDown()
            blnFormLoad = False
            If globalModule.gTransactionYearType = "YEAR" Then
                cboBizSource.Focus()
            Else
                cboPeriod.Focus()
            End If

        End If


    End Sub

    Private Sub tlbBsForm_ToolBarbtnUp_Click() Handles tlbBsForm.ToolBarbtnUp_Click
        ' Same flow as the Down button, but stepping to the previous summary row.
        If clsData.gf_NavigateRecord(mblnDirty) = DialogResult.Yes Then
            If pclsTrxARReinvestmentAllowanceDeduct.gf_ValidateUserSecurities(True) Then
                If pclsTrxARReinvestmentAllowanceDeduct.gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) Then
                    If pclsTrxARReinvestmentAllowanceDeduct.gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtHistoricalAdjustment, txtCurrent, txtCurrentAmtForfeited, txtUtilised, txtRemarks, Me.Name) Then
                        blnFormLoad = True
                        'Clear Form variables and controls
                        With pclsTrxARReinvestmentAllowanceDeduct
                            .gf_ClearFormVer2(Me)
                            gs_ClearForm()
                            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
                        End With
                        NavigateUp()
                        blnFormLoad = False

                        If globalModule.gTransactionYearType = "YEAR" Then
                            cboBizSource.Focus()
                        Else
                            cboPeriod.Focus()
                        End If

                    End If
                End If
            End If
        Else
            blnFormLoad = True
            MyClass.NavigateUp()
            blnFormLoad = False
            If globalModule.gTransactionYearType = "YEAR" Then
                cboBizSource.Focus()
            Else
                cboPeriod.Focus()
            End If
        End If

    End Sub

#Region "Toolbar Functions"
    ''' <summary>
    ''' Moves one grid row up and loads it. For example, iCurRow 3 loads row 2 and leaves iCurRow at
    ''' 2, while iCurRow 0 does nothing.
    ''' </summary>
    Private Sub NavigateUp()
        Dim sOldFinCode As String = sFinCode
        Try
            If iCurRow > 0 Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow - 1).Cells("Fin_AR_ReinvestmentAllowance_Deduct_Code").Value
                RetrieveFormData()
                mblnDirty = clsData.Modified.Clean
                ' The index is only advanced after a successful retrieve. On an exception the
                ' previous key is restored and iCurRow is unchanged.
                iCurRow = iCurRow - 1
            End If
        Catch ex As Exception
            sFinCode = sOldFinCode
            blnDoubleClick = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Moves one grid row down. For example, with 5 rows and iCurRow 4, the test 4 &lt; 4 fails and
    ''' nothing loads.
    ''' </summary>
    Private Sub NavigateDown()
        Dim sOldFinCode As String = sFinCode
        Try
            If iCurRow < dgvSummary.dgvData.Rows.Count - 1 Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow + 1).Cells("Fin_AR_ReinvestmentAllowance_Deduct_Code").Value
                RetrieveFormData()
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
    ''' Loads the record named by sFinCode. blnDoubleClick stays True throughout, so combo changes
    ''' made while loading do not toggle blnFormLoad.
    ''' </summary>
    Private Sub RetrieveFormData()
        blnDoubleClick = True
        If pclsTrxARReinvestmentAllowanceDeduct.gf_RetrieveRecord(sFinCode, cboPeriod, cboBizSource) Then
            ' Totals and delete are only updated when the retrieve reports success.
            ps_ComputeTotal()
            iDeleteDirty = 1
        End If
        blnDoubleClick = False
    End Sub

#End Region
#End Region

#Region "Form Data Entry Events"

    ''' <summary>
    ''' Only the four editable amount boxes mark the form Dirty and recompute totals. The
    ''' brought-forward boxes are filled by retrieval only.
    ''' </summary>
    Private Sub DataTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHistoricalAdjustment.TextChanged, txtCurrent.TextChanged, txtCurrentAmtForfeited.TextChanged, txtUtilised.TextChanged
        If blnFormLoad Then Exit Sub

        mblnDirty = clsData.Modified.Dirty
        mdiMain.ErrorProvider.Clear()
        ps_ComputeTotal()
    End Sub

#End Region

#Region "Form Function"

    ''' <summary>
    ''' Each total reads back totals written just before it, so the order matters. For example,
    ''' HistAdj 100 + BalBF 500 = Total 600, BFCurrent 200 + Current 300 = 500, forfeited 50 + 30 =
    ''' 80, Total2 = 500 - 80 = 420, utilised 100 + 150 = 250, so BalanceCF = 600 + 420 - 250 = 770.
    ''' </summary>
    Private Sub ps_ComputeTotal()
        Dim dbTotal As Double
        dbTotal = clsExtended.IsDBNumberNull(txtHistoricalAdjustment.Text) + clsExtended.IsDBNumberNull(txtBalanceBF.Text)
        txtTotal.Text = clsExtended.FormatNumber(dbTotal, False)

        dbTotal = clsExtended.IsDBNumberNull(txtBFCurrent.Text) + clsExtended.IsDBNumberNull(txtCurrent.Text)
        txtCurrentTotal.Text = clsExtended.FormatNumber(dbTotal, False)
        dbTotal = clsExtended.IsDBNumberNull(txtBFAmtForfeited.Text) + clsExtended.IsDBNumberNull(txtCurrentAmtForfeited.Text)
        txtTotalAmtForfeited.Text = clsExtended.FormatNumber(dbTotal, False)
        dbTotal = clsExtended.IsDBNumberNull(txtCurrentTotal.Text) - clsExtended.IsDBNumberNull(txtTotalAmtForfeited.Text)
        txtTotal2.Text = clsExtended.FormatNumber(dbTotal, False)
        dbTotal = clsExtended.IsDBNumberNull(txtBFUtilised.Text) + clsExtended.IsDBNumberNull(txtUtilised.Text)
        txtTotalUtilised.Text = clsExtended.FormatNumber(dbTotal, False)
        ' Carried-forward balance is the first total plus the net current total, minus everything
        ' utilised.
        dbTotal = clsExtended.IsDBNumberNull(txtTotal.Text) + clsExtended.IsDBNumberNull(txtTotal2.Text) - clsExtended.IsDBNumberNull(txtTotalUtilised.Text)
        txtBalanceCF.Text = clsExtended.FormatNumber(dbTotal, False)
    End Sub

#End Region

#Region "Send by Email Function"

#Region "Email Function"
#End Region

#End Region

    ''' <summary>
    ''' Remarks mark the form Dirty but do not trigger a recompute, since no total depends on them.
    ''' </summary>
    Private Sub txtRemarks_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRemarks.TextChanged
        If Not blnFormLoad Then
            mblnDirty = clsData.Modified.Dirty
            mdiMain.ErrorProvider.Clear()
        End If
    End Sub


End Class
