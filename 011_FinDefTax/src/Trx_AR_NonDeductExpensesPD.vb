''' <summary>
''' Maintains records of non-deductible expenses, each keyed by period, item, business source,
''' location and department, through a summary grid tab and a details tab. Picking all five key
''' values looks up a stored record and loads it into the details panel; an empty sFinCode means the
''' details will be saved as a new record. The partial-allowable, deduct-aggregate-income and offset
''' check boxes each open an offset section, where the offset amount either mirrors the amount or is
''' derived from a percentage. The mblnDirty flag drives save prompts on closing, tab switching and
''' up/down navigation. Validation, retrieval, saving and deletion all go through
''' pclsTrxARNonDeductExpensesPD.
''' </summary>
Public Class Trx_AR_NonDeductExpensesPD

#Region "Private Variables"
    'Private variables
    Private pclsTrxARNonDeductExpensesPD As New clsTrxARNonDeductExpensesPD
    ''' <summary>
    ''' Set to Dirty by every edit handler and by gs_RefreshForm, and set back to Clean after a
    ''' load, save or reset. The close, tab-switch and navigation prompts read it.
    ''' </summary>
    Dim mblnDirty As clsData.Modified
    ''' <summary>
    ''' Code of the record in the details panel. It is empty for a new record and is passed to the
    ''' validate, save and delete calls.
    ''' </summary>
    Dim sFinCode As String = ""
    ''' <summary>
    ''' Row index in dgvSummary of the loaded record, which NavigateUp and NavigateDown step from.
    ''' gs_ClearForm does not reset it, so navigation after a save continues from the same row.
    ''' </summary>
    Dim iCurRow As Integer
    ''' <summary>
    ''' Holds 1 while a close is being handled, so tabpDetails_Leave does not raise a second save
    ''' prompt. It goes back to 0 when the close is cancelled or fails.
    ''' </summary>
    Dim iClickTime As Integer
    ''' <summary>
    ''' Holds 1 when a stored record is loaded and 0 otherwise. It is passed to gf_DeleteInfo before
    ''' a delete.
    ''' </summary>
    Dim iDeleteDirty As Integer
    Dim dsData As New DataGridView
    ''' <summary>
    ''' Last filter text taken from the summary grid's label. It is reapplied as a row filter when
    ''' the user returns to the summary tab; "" and ".........." are both treated as no filter.
    ''' </summary>
    Dim lFilter As String
    Dim dtTable As DataTable
    ''' <summary>
    ''' Filled by the full retrieve and by btnDefault_Click. A non-zero value shows btnUndo and is
    ''' what btnUndo restores; zero means there is nothing to undo.
    ''' </summary>
    Dim numPreviousDefaultPercentage As Double
#End Region

#Region "FormEvents"
    ''' <summary>
    ''' Runs the same security, validate and save chain as the toolbar when the user answers Yes. A
    ''' failure at any step cancels the close, and answering No lets the form close without saving.
    ''' </summary>
    Private Sub Trx_AR_NonDeductExpensesPD_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        iClickTime = 1
        ' iClickTime is set first so that focus leaving the details tab during the close does not
        ' prompt again.
        Select Case clsData.gf_CloseForm2(Me, mblnDirty)
            Case MsgBoxResult.No
            Case MsgBoxResult.Cancel
                iClickTime = 0
                e.Cancel = True
            Case MsgBoxResult.Yes
                With pclsTrxARNonDeductExpensesPD
                    If .gf_ValidateUserSecurities(True) Then
                        If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboItem, cboBizSource, cboLocation, cboDepartment, chkDeductAggregateIncome, chkOffSet, cboBizIncome, chkUsePercentage, txtNonDeductExpPercentageOffset, chkPartialAllowable) = True Then
                            If .gf_SaveRecord(sFinCode, cboPeriod, cboItem, cboBizSource, cboLocation, cboDepartment, txtAmt, _
                                                      chkDeductAggregateIncome, chkOffSet, cboBizIncome, txtOffsetAmt, _
                                                      chkUsePercentage, txtNonDeductExpPercentageOffset, Name, chkPartialAllowable) = True Then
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
    ''' Sets field lengths from the named table, then binds the summary grid and lookups before
    ''' clearing the details. Focus goes to the item lookup when gTransactionYearType is "YEAR" and
    ''' to the period lookup otherwise.
    ''' </summary>
    Private Sub Trx_AR_NonDeductExpensesPD_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With pclsTrxARNonDeductExpensesPD
            .gf_SetMaxlengthVer2(Me, "Trx_AR_NonDeductableExpensesPD", Nothing)

            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboItem, cboBizSource, cboLocation, cboDepartment, cboBizIncome)
        End With
        If gTransactionYearType = "YEAR" Then
            cboItem.Focus()
        Else
            cboPeriod.Focus()
        End If
        ' Clearing the lookup texts fires cboLookUp_TextChanged, which marks the form Dirty, so
        ' the form is reset to Clean afterwards.
        gs_ClearForm()
        mblnDirty = clsData.Modified.Clean
    End Sub

    ''' <summary>
    ''' Closes the form straight after it is shown when the user's group lacks view rights for
    ''' "MultiIncomeExp".
    ''' </summary>
    Private Sub Trx_AR_NonDeductExpensesPD_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown
        If clsData.gf_ValidateAllowViewForm("MultiIncomeExp", clsData.UserGroupId, False) = False Then
            Me.Close()
        End If
    End Sub
#End Region

#Region "LookupEvents"

    ''' <summary>
    ''' Hides the code and RowNo key columns once the lookup grid is bound, so only readable columns
    ''' show; the two handlers that follow do the same for location and department.
    ''' </summary>
    Private Sub cboBizSource_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboBizSource.DataCompleteBinding
        With cboBizSource.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_BizSource_Code").Visible = False
            .Columns("RowNo").Visible = False
        End With
    End Sub

    Private Sub cboLocation_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboLocation.DataCompleteBinding
        With cboLocation.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_Location_Code").Visible = False
            .Columns("RowNo").Visible = False
        End With
    End Sub

    Private Sub cboDepartment_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboDepartment.DataCompleteBinding
        With cboDepartment.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_Department_Code").Visible = False
            .Columns("RowNo").Visible = False
        End With
    End Sub

    ''' <summary>
    ''' Relabels the fiscal month column as Period and widens it to 150.
    ''' </summary>
    Private Sub cboPeriod_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboPeriod.DataCompleteBinding
        With cboPeriod.frmLookUpDGV.dgvLookUp
            .Columns("FiscalMonth").HeaderText = "Period"
            .Columns("FiscalMonth").Width = 150
        End With
    End Sub

    ''' <summary>
    ''' One handler serves both account-code lookups. sender is cast to FMerge_LookUpDGV, so this
    ''' handler may only be attached to controls of that type.
    ''' </summary>
    Private Sub cboARAccCode_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboBizIncome.DataCompleteBinding, cboItem.DataCompleteBinding
        With CType(sender, DrateTix.FMerge_LookUpDGV).dgvLookUp
            .Columns("Fin_AR_AccCode").Visible = False
            .Columns("RowNo").Visible = False
            .Columns("Code").HeaderText = "Code"
            .Columns("Code").Width = 140
            .Columns("Description").HeaderText = "Description"
            .Columns("Description").Width = 150
        End With
    End Sub

    ''' <summary>
    ''' A change to any of the five key lookups reloads the details for the new key.
    ''' </summary>
    Private Sub cboLookUp_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDepartment.TextChanged, cboLocation.TextChanged, cboBizSource.TextChanged, cboPeriod.TextChanged, cboItem.TextChanged
        gs_RefreshForm()
    End Sub

    ''' <summary>
    ''' Loads the details only when all five key fields are non-blank; otherwise it just clears and
    ''' hides them. In both cases it ends by marking the form Dirty, so changing the key alone
    ''' raises a save prompt later.
    ''' </summary>
    Private Sub gs_RefreshForm()
        FinDefTax.mdiMain.ErrorProvider.Clear()

        If cboBizSource.Text.Trim <> "" And cboLocation.Text.Trim <> "" And cboDepartment.Text.Trim <> "" And cboPeriod.Text.Trim <> "" And cboItem.Text.Trim <> "" Then
            ' The details are cleared before the lookup so that values from the previous key do
            ' not remain when the new key has no stored record.
            gs_ClearFormDetail()
            pnlData.Visible = True

            Dim lPeriod As String
            With pclsTrxARNonDeductExpensesPD
                ' Reinitialises the item-related lookups with the True flag;
                ' chkOffSet_CheckedChanged calls the same overload with False.
                .gf_IntializeForm(cboItem, chkOffSet, cboBizIncome, True)
                lPeriod = cboPeriod.Text
                ' Looks up the record for the key using the period text. A non-empty sFinCode
                ' afterwards leads to the full retrieve that fills the detail controls.
                .gf_RetrieveRecord(sFinCode, lPeriod, cboItem, cboBizSource, cboLocation, cboDepartment)
                ' Reset before the lookup so that a key with no stored record cannot be deleted.
                iDeleteDirty = 0
                If sFinCode <> "" Then
                    If .gf_RetrieveRecord(sFinCode, cboPeriod, cboItem, cboBizSource, cboLocation, cboDepartment, txtAmt, _
                                              chkDeductAggregateIncome, chkOffSet, cboBizIncome, txtOffsetAmt, _
                                              chkUsePercentage, txtNonDeductExpPercentageOffset, numPreviousDefaultPercentage, chkPartialAllowable) = True Then
                        iDeleteDirty = 1
                    End If
                End If
            End With
        Else
            gs_ClearFormDetail()
        End If
        mblnDirty = clsData.Modified.Dirty

    End Sub

#End Region

#Region "ControlEvents"
    ''' <summary>
    ''' The three offset-enabling boxes share this pattern. Checking a box shows the percentage
    ''' option and either computes the offset amount from the percentage or copies the full amount
    ''' into it. Unchecking the last of the three hides the percentage controls and sets the offset
    ''' amount to 0.
    ''' </summary>
    Private Sub chkPartialAllowable_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkPartialAllowable.CheckedChanged
        FinDefTax.mdiMain.ErrorProvider.Clear()

        If chkPartialAllowable.Checked = True Then
            ' The offset amount can be typed only when it is not derived from a percentage.
            If chkUsePercentage.Checked = False Then
                txtOffsetAmt.Enabled = True
            Else
                txtOffsetAmt.Enabled = False
            End If
            chkUsePercentage.Visible = True
            If chkUsePercentage.Checked = True Then
                txtNonDeductExpPercentageOffset.Visible = True
                ' A percentage box that evaluates to 0 is refilled by the helper before the offset
                ' amount is computed from it.
                If IsDBNumberNull(txtNonDeductExpPercentageOffset.Text) = 0 Then
                    pclsTrxARNonDeductExpensesPD.gf_IntializeForm(txtNonDeductExpPercentageOffset)
                End If
                ps_ComputeOffsetAmt()
                btnDefault.Visible = True
            Else
                txtNonDeductExpPercentageOffset.Visible = False
                btnDefault.Visible = False
                ' FormatNumber receives False as its decimal-digit count, which converts to 0, so
                ' an amount of 1234.6 is shown as a whole number (1,235 with common regional
                ' settings).
                txtOffsetAmt.Text = FormatNumber(IsDBNumberNull(txtAmt.Text), False)
            End If
            If numPreviousDefaultPercentage <> 0 Then
                btnUndo.Visible = True
            Else
                btnUndo.Visible = False
            End If
        Else
            ' Business income is tied to the offset box alone, so it is cleared only when
            ' chkOffSet is also unchecked.
            If chkOffSet.Checked = False Then
                cboBizIncome.Enabled = False
                cboBizIncome.Text = ""
            End If
            If chkOffSet.Checked = True Or chkDeductAggregateIncome.Checked = True Then
                txtOffsetAmt.Enabled = True
            Else
                txtOffsetAmt.Enabled = False
                ' In this branch neither of the other two boxes is checked, so the percentage
                ' controls are hidden and the offset amount ends up as 0.
                chkUsePercentage.Visible = False
                txtNonDeductExpPercentageOffset.Visible = False
                btnDefault.Visible = False
                btnUndo.Visible = False
                If chkOffSet.Checked = True Or chkDeductAggregateIncome.Checked = True Then
                    txtOffsetAmt.Text = FormatNumber(IsDBNumberNull(txtAmt.Text), False)
                Else
                    txtOffsetAmt.Text = "0"
                End If
            End If
        End If

        mblnDirty = clsData.Modified.Dirty
    End Sub

    ''' <summary>
    ''' Mirrors chkPartialAllowable_CheckedChanged; the only difference is that here the other two
    ''' boxes are partial allowable and offset.
    ''' </summary>
    Private Sub chkDeductAggregateIncome_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkDeductAggregateIncome.CheckedChanged
        FinDefTax.mdiMain.ErrorProvider.Clear()

        If chkDeductAggregateIncome.Checked = True Then
            If chkUsePercentage.Checked = False Then
                txtOffsetAmt.Enabled = True
            Else
                txtOffsetAmt.Enabled = False
            End If
            chkUsePercentage.Visible = True
            If chkUsePercentage.Checked = True Then
                txtNonDeductExpPercentageOffset.Visible = True
                If IsDBNumberNull(txtNonDeductExpPercentageOffset.Text) = 0 Then
                    pclsTrxARNonDeductExpensesPD.gf_IntializeForm(txtNonDeductExpPercentageOffset)
                End If
                ps_ComputeOffsetAmt()
                btnDefault.Visible = True
            Else
                txtNonDeductExpPercentageOffset.Visible = False
                btnDefault.Visible = False
                txtOffsetAmt.Text = FormatNumber(IsDBNumberNull(txtAmt.Text), False)
            End If
            If numPreviousDefaultPercentage <> 0 Then
                btnUndo.Visible = True
            Else
                btnUndo.Visible = False
            End If
        Else
            If chkOffSet.Checked = False Then
                cboBizIncome.Enabled = False
                cboBizIncome.Text = ""
            End If
            If chkOffSet.Checked = True Or chkPartialAllowable.Checked = True Then
                txtOffsetAmt.Enabled = True
            Else
                txtOffsetAmt.Enabled = False
                chkUsePercentage.Visible = False
                txtNonDeductExpPercentageOffset.Visible = False
                btnDefault.Visible = False
                btnUndo.Visible = False
                If chkOffSet.Checked = True Or chkPartialAllowable.Checked = True Then
                    txtOffsetAmt.Text = FormatNumber(IsDBNumberNull(txtAmt.Text), False)
                Else
                    txtOffsetAmt.Text = "0"
                End If
            End If
        End If

        mblnDirty = clsData.Modified.Dirty
    End Sub

    ''' <summary>
    ''' Mirrors the other two flag handlers. In addition, checking this box enables the
    ''' business-income lookup and initialises it when blank, and unchecking it always clears and
    ''' disables that lookup.
    ''' </summary>
    Private Sub chkOffSet_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkOffSet.CheckedChanged
        FinDefTax.mdiMain.ErrorProvider.Clear()

        If chkOffSet.Checked = True Then
            cboBizIncome.Enabled = True
            If cboBizIncome.Text.Trim = "" Then
                ' This call uses the False flag, unlike the True used in gs_RefreshForm, and runs
                ' only when no business income has been chosen yet.
                pclsTrxARNonDeductExpensesPD.gf_IntializeForm(cboItem, chkOffSet, cboBizIncome, False)
            End If
            If chkUsePercentage.Checked = False Then
                txtOffsetAmt.Enabled = True
            Else
                txtOffsetAmt.Enabled = False
            End If
            chkUsePercentage.Visible = True
            If chkUsePercentage.Checked = True Then
                txtNonDeductExpPercentageOffset.Visible = True
                If IsDBNumberNull(txtNonDeductExpPercentageOffset.Text) = 0 Then
                    pclsTrxARNonDeductExpensesPD.gf_IntializeForm(txtNonDeductExpPercentageOffset)
                End If
                ps_ComputeOffsetAmt()
                btnDefault.Visible = True
            Else
                txtNonDeductExpPercentageOffset.Visible = False
                btnDefault.Visible = False
                txtOffsetAmt.Text = FormatNumber(IsDBNumberNull(txtAmt.Text), False)
            End If
            If numPreviousDefaultPercentage <> 0 Then
                btnUndo.Visible = True
            Else
                btnUndo.Visible = False
            End If
        Else
            cboBizIncome.Enabled = False
            cboBizIncome.Text = ""
            If chkDeductAggregateIncome.Checked = True Or chkPartialAllowable.Checked = True Then
                txtOffsetAmt.Enabled = True
            Else
                txtOffsetAmt.Enabled = False
                chkUsePercentage.Visible = False
                txtNonDeductExpPercentageOffset.Visible = False
                btnDefault.Visible = False
                btnUndo.Visible = False
                If chkPartialAllowable.Checked = True Or chkDeductAggregateIncome.Checked = True Then
                    txtOffsetAmt.Text = FormatNumber(IsDBNumberNull(txtAmt.Text), False)
                Else
                    txtOffsetAmt.Text = "0"
                End If
            End If
        End If
        mblnDirty = clsData.Modified.Dirty
    End Sub

    ''' <summary>
    ''' Switches the offset amount between two modes. Checked, it is locked and computed from the
    ''' percentage. Unchecked, it becomes editable and is reset to the full amount when any offset
    ''' flag is set.
    ''' </summary>
    Private Sub chkUsePercentage_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkUsePercentage.CheckedChanged
        FinDefTax.mdiMain.ErrorProvider.Clear()

        If chkUsePercentage.Checked = True Then
            txtNonDeductExpPercentageOffset.Visible = True
            If IsDBNumberNull(txtNonDeductExpPercentageOffset.Text) = 0 Then
                pclsTrxARNonDeductExpensesPD.gf_IntializeForm(txtNonDeductExpPercentageOffset)
            End If
            txtOffsetAmt.Enabled = False
            ps_ComputeOffsetAmt()
            btnDefault.Visible = True
            If numPreviousDefaultPercentage <> 0 Then
                btnUndo.Visible = True
            Else
                btnUndo.Visible = False
            End If
        Else
            txtOffsetAmt.Enabled = True
            If chkOffSet.Checked = True Or chkDeductAggregateIncome.Checked = True Or chkPartialAllowable.Checked = True Then
                txtOffsetAmt.Text = FormatNumber(IsDBNumberNull(txtAmt.Text), False)
            End If
            txtNonDeductExpPercentageOffset.Visible = False
            btnDefault.Visible = False
            btnUndo.Visible = False
        End If

        mblnDirty = clsData.Modified.Dirty
    End Sub

    ''' <summary>
    ''' Resets the key fields and the record identity, then the details. Each text assignment fires
    ''' gs_RefreshForm, so callers mark the form Clean afterwards.
    ''' </summary>
    Private Sub gs_ClearForm()
        sFinCode = ""
        iDeleteDirty = 0
        cboItem.Text = ""
        cboBizSource.Text = ""
        cboLocation.Text = ""
        cboDepartment.Text = ""
        gs_ClearFormDetail()
    End Sub

    ''' <summary>
    ''' Unchecking the boxes fires their CheckedChanged handlers, which may rewrite the offset
    ''' fields. The explicit resets that follow therefore decide the final state.
    ''' </summary>
    Private Sub gs_ClearFormDetail()
        pnlData.Visible = False
        txtAmt.Text = "0"
        chkPartialAllowable.Checked = False
        chkDeductAggregateIncome.Checked = False
        chkOffSet.Checked = False
        cboBizIncome.Text = ""
        cboBizIncome.Enabled = False
        txtOffsetAmt.Text = "0"
        txtOffsetAmt.Enabled = False
        chkUsePercentage.Checked = False
        chkUsePercentage.Visible = False
        txtNonDeductExpPercentageOffset.Text = "0"
        txtNonDeductExpPercentageOffset.Visible = False
        ' Zeroing this keeps btnUndo hidden until a record with a stored previous default is
        ' loaded.
        numPreviousDefaultPercentage = 0
        btnDefault.Visible = False
        btnUndo.Visible = False
    End Sub

#End Region

#Region "Summary_DataGridView_Event"

    ''' <summary>
    ''' Starts a new record: the controls and key are reset, the lookups are rebound, the form is
    ''' marked Clean and the details tab is opened.
    ''' </summary>
    Private Sub dgvSummary_labelAdd() Handles dgvSummary.labelAdd_Click
        With pclsTrxARNonDeductExpensesPD
            .gf_ClearFormVer2(Me)
            gs_ClearForm()
            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboItem, cboBizSource, cboLocation, cboDepartment, cboBizIncome)
        End With
        If gTransactionYearType = "YEAR" Then
            cboItem.Focus()
        Else
            cboPeriod.Focus()
        End If
        mblnDirty = clsData.Modified.Clean
        tabInfomation.SelectTab("tabpDetails")
    End Sub


    ''' <summary>
    ''' Opens the double-clicked summary row in the details tab and remembers its row index for
    ''' up/down navigation. It does nothing when the grid is empty.
    ''' </summary>
    Private Sub dgvSummary_DoubleClick() Handles dgvSummary.DGV_Ext_CellDoubleClick
        If dgvSummary.dgvData.RowCount <= 0 Then
            Exit Sub
        End If
        iCurRow = dgvSummary.dgvData.CurrentRow.Index
        sFinCode = dgvSummary.dgvData.CurrentRow.Cells("Fin_AR_NonDeductExpPD_Code").Value
        RetrieveFormData()
        tabInfomation.SelectTab("tabpDetails")
        If gTransactionYearType = "YEAR" Then
            cboItem.Focus()
        Else
            cboPeriod.Focus()
        End If
        ' The current grid filter is kept in lFilter so TabInfomation_Click can reapply it; a
        ' blank label and the ".........." placeholder are not stored.
        If Not dgvSummary.lblFilter.Text = "" Then
            If Not dgvSummary.lblFilter.Text = ".........." Then
                lFilter = dgvSummary.lblFilter.Text
            End If
        End If
        iDeleteDirty = 1
        ' Filling the controls fires handlers that mark the form Dirty, so it is reset to Clean
        ' last.
        mblnDirty = clsData.Modified.Clean
    End Sub

#End Region

#Region "tabpDetails_Event"

    ''' <summary>
    ''' Prompts for unsaved changes when the user leaves the details tab by clicking the tab strip.
    ''' Yes saves and starts a new record, Cancel does nothing, and any other answer discards the
    ''' changes. The prompt is skipped while a close is in progress.
    ''' </summary>
    Private Sub tabpDetails_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabpDetails.Leave
        If iClickTime = 1 Then Exit Sub
        If tabInfomation.Focused Then
            Select Case clsData.gf_CloseForm(mblnDirty)
                Case MsgBoxResult.Yes
                    tlbBsForm_ToolBarbtnSaveNNew_Click()
                Case MsgBoxResult.Cancel
                Case Else
                    With pclsTrxARNonDeductExpensesPD
                        .gf_ClearFormVer2(Me)
                        gs_ClearForm()
                        .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboItem, cboBizSource, cboLocation, cboDepartment, cboBizIncome)
                    End With
                    mblnDirty = clsData.Modified.Clean
            End Select
        End If


    End Sub
#End Region

#Region "tabInfomation_Event"
    ''' <summary>
    ''' Index 0 is the summary tab. Going there is refused while the details are Dirty; otherwise
    ''' the details are reset and the stored filter is applied to the grid again.
    ''' </summary>
    Private Sub TabInfomation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabInfomation.Click
        Dim iCtr As Integer
        If tabInfomation.SelectedIndex = 0 Then
            If mblnDirty = clsData.Modified.Dirty Then
                tabInfomation.SelectTab("tabpDetails")
                Exit Sub
            End If
            With pclsTrxARNonDeductExpensesPD
                .gf_ClearFormVer2(Me)
                gs_ClearForm()
                .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboItem, cboBizSource, cboLocation, cboDepartment, cboBizIncome)
            End With
            mdiMain.ErrorProvider.Clear()
            mblnDirty = clsData.Modified.Clean
            iDeleteDirty = 0
            If lFilter = "" Or lFilter = ".........." Then
                Exit Sub
            End If
            ' The grid's DataSource must be a DataTable for this assignment to work.
            dtTable = dgvSummary.dgvData.DataSource
            ' The first and last columns are skipped. Each string column overwrites RowFilter with
            ' a LIKE test, and the loop stops at the first column that has a MaxLength and
            ' matching rows. If no column matches, the filter of the last string column tested
            ' stays in place.
            For iCtr = 1 To (dtTable.Columns.Count - 2)
                If dtTable.Columns(iCtr).DataType.Equals(GetType(System.String)) Then
                    ' Single quotes are doubled for the filter syntax, so O'Brien becomes Like
                    ' '%O''Brien%'.
                    dtTable.DefaultView.RowFilter = "" & dtTable.Columns(iCtr).ColumnName & " Like '%" & Replace(lFilter, "'", "''") & "%'"
                End If
                If dtTable.Columns(iCtr).MaxLength > 0 Then
                    If dtTable.DefaultView.Count > 0 Then
                        dgvSummary.dgvData.DataSource = dtTable
                        Exit For
                    End If
                End If
            Next iCtr
        Else
            ' On the details tab the form is marked Clean, and the grid's filter label is stored
            ' unless it shows the placeholder.
            If gTransactionYearType = "YEAR" Then
                cboItem.Focus()
            Else
                cboPeriod.Focus()
            End If
            mblnDirty = clsData.Modified.Clean
            If dgvSummary.lblFilter.Text = ".........." Then
                Exit Sub
            End If
            lFilter = dgvSummary.lblFilter.Text
        End If
    End Sub
#End Region

#Region "tlbBsForm_Toolbar_Event"

    ''' <summary>
    ''' Security check, validation and save must all succeed before the form closes. It is marked
    ''' Clean first so that FormClosing sees no pending changes.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNClose_Click() Handles tlbBsForm.ToolBarbtnSaveNClose_Click
        With pclsTrxARNonDeductExpensesPD
            If .gf_ValidateUserSecurities(True) Then
                If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboItem, cboBizSource, cboLocation, cboDepartment, chkDeductAggregateIncome, chkOffSet, cboBizIncome, chkUsePercentage, txtNonDeductExpPercentageOffset, chkPartialAllowable) = True Then
                    If .gf_SaveRecord(sFinCode, cboPeriod, cboItem, cboBizSource, cboLocation, cboDepartment, txtAmt, _
                                              chkDeductAggregateIncome, chkOffSet, cboBizIncome, txtOffsetAmt, _
                                              chkUsePercentage, txtNonDeductExpPercentageOffset, Name, chkPartialAllowable) = True Then
                        mblnDirty = clsData.Modified.Clean
                        Me.Close()
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' After a successful save, the form is reset and rebound for a new entry. Tab-leave prompts
    ''' also go through this handler.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNNew_Click() Handles tlbBsForm.ToolBarbtnSaveNNew_Click
        With pclsTrxARNonDeductExpensesPD
            If .gf_ValidateUserSecurities(True) Then
                If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboItem, cboBizSource, cboLocation, cboDepartment, chkDeductAggregateIncome, chkOffSet, cboBizIncome, chkUsePercentage, txtNonDeductExpPercentageOffset, chkPartialAllowable) = True Then
                    If .gf_SaveRecord(sFinCode, cboPeriod, cboItem, cboBizSource, cboLocation, cboDepartment, txtAmt, _
                                              chkDeductAggregateIncome, chkOffSet, cboBizIncome, txtOffsetAmt, _
                                              chkUsePercentage, txtNonDeductExpPercentageOffset, Name, chkPartialAllowable) = True Then
                        .gf_ClearFormVer2(Me)
                        gs_ClearForm()
                        .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboItem, cboBizSource, cboLocation, cboDepartment, cboBizIncome)
                        mblnDirty = clsData.Modified.Clean
                        If gTransactionYearType = "YEAR" Then
                            cboItem.Focus()
                        Else
                            cboPeriod.Focus()
                        End If
                    End If
                End If
            End If
        End With

    End Sub

    ''' <summary>
    ''' Asks for confirmation, passing whether a stored record is loaded, then deletes by sFinCode.
    ''' On success the form is reset and the summary tab is shown.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnDelete_Click() Handles tlbBsForm.ToolBarbtnDelete_Click
        With pclsTrxARNonDeductExpensesPD
            If .gf_ValidateUserSecurities(False) Then
                If clsData.gf_DeleteInfo(iDeleteDirty, False) = MsgBoxResult.Yes Then
                    If .gf_DeleteRecord(sFinCode, Name) = True Then
                        .gf_ClearFormVer2(Me)
                        gs_ClearForm()
                        .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboItem, cboBizSource, cboLocation, cboDepartment, cboBizIncome)
                        mblnDirty = clsData.Modified.Clean
                        tabInfomation.SelectTab("tabpSummary")
                        If gTransactionYearType = "YEAR" Then
                            cboItem.Focus()
                        Else
                            cboPeriod.Focus()
                        End If
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Routes a Yes answer through the save-and-close path, and marks the form Clean on any answer
    ''' other than Cancel. iClickTime guards the tab-leave prompt only for the duration of this
    ''' call.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnClose_Click() Handles tlbBsForm.ToolBarbtnClose_Click
        iClickTime = 1
        Dim dlgResult As MsgBoxResult = clsData.gf_CloseForm(Me, mblnDirty)
        If dlgResult = MsgBoxResult.Yes Then
            tlbBsForm_ToolBarbtnSaveNClose_Click()
        ElseIf dlgResult <> MsgBoxResult.Cancel Then
            mblnDirty = clsData.Modified.Clean
        End If
        iClickTime = 0
    End Sub

    ''' <summary>
    ''' When the user chooses to save, the record must validate and save before the form moves down
    ''' one row; a failed save leaves the form where it is. Any other answer moves without saving.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnDown_Click() Handles tlbBsForm.ToolBarbtnDown_Click
        With pclsTrxARNonDeductExpensesPD
            If clsData.gf_NavigateRecord(mblnDirty) = MsgBoxResult.Yes Then
                If .gf_ValidateUserSecurities(True) Then
                    If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboItem, cboBizSource, cboLocation, cboDepartment, chkDeductAggregateIncome, chkOffSet, cboBizIncome, chkUsePercentage, txtNonDeductExpPercentageOffset, chkPartialAllowable) = True Then
                        If .gf_SaveRecord(sFinCode, cboPeriod, cboItem, cboBizSource, cboLocation, cboDepartment, txtAmt, _
                                                  chkDeductAggregateIncome, chkOffSet, cboBizIncome, txtOffsetAmt, _
                                                  chkUsePercentage, txtNonDeductExpPercentageOffset, Name, chkPartialAllowable) = True Then
                            .gf_ClearFormVer2(Me)
                            gs_ClearForm()
                            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboItem, cboBizSource, cboLocation, cboDepartment, cboBizIncome)
                            ' The form has been cleared, but iCurRow still points to the saved
                            ' row, so the next row is counted from it.
                            NavigateDown()
                            If gTransactionYearType = "YEAR" Then
                                cboItem.Focus()
                            Else
                                cboPeriod.Focus()
                            End If
                        End If
                    End If
                End If
            Else
                NavigateDown()
                If gTransactionYearType = "YEAR" Then
                    cboItem.Focus()
                Else
                    cboPeriod.Focus()
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Mirrors tlbBsForm_ToolBarbtnDown_Click, moving one row up instead.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnUp_Click() Handles tlbBsForm.ToolBarbtnUp_Click

        With pclsTrxARNonDeductExpensesPD
            If clsData.gf_NavigateRecord(mblnDirty) = MsgBoxResult.Yes Then
                If .gf_ValidateUserSecurities(True) Then
                    If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboItem, cboBizSource, cboLocation, cboDepartment, chkDeductAggregateIncome, chkOffSet, cboBizIncome, chkUsePercentage, txtNonDeductExpPercentageOffset, chkPartialAllowable) = True Then
                        If .gf_SaveRecord(sFinCode, cboPeriod, cboItem, cboBizSource, cboLocation, cboDepartment, txtAmt, _
                                                  chkDeductAggregateIncome, chkOffSet, cboBizIncome, txtOffsetAmt, _
                                                  chkUsePercentage, txtNonDeductExpPercentageOffset, Name, chkPartialAllowable) = True Then
                            .gf_ClearFormVer2(Me)
                            gs_ClearForm()
                            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboItem, cboBizSource, cboLocation, cboDepartment, cboBizIncome)
                            NavigateUp()
                            If gTransactionYearType = "YEAR" Then
                                cboItem.Focus()
                            Else
                                cboPeriod.Focus()
                            End If
                        End If
                    End If
                End If
            Else
                NavigateUp()
                If gTransactionYearType = "YEAR" Then
                    cboItem.Focus()
                Else
                    cboPeriod.Focus()
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Loads the row above the current one. iCurRow changes only after the retrieve succeeds, and
    ''' at row 0 nothing happens; for example, iCurRow 3 loads row 2 and becomes 2. If an exception
    ''' occurs, sFinCode is restored and the error is reported.
    ''' </summary>
    Private Sub NavigateUp()
        Dim sOldFinCode As String = sFinCode
        Try
            If iCurRow > 0 Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow - 1).Cells("Fin_AR_NonDeductExpPD_Code").Value
                RetrieveFormData()
                mblnDirty = clsData.Modified.Clean
                iCurRow = iCurRow - 1
            End If
        Catch ex As Exception
            sFinCode = sOldFinCode
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the row below the current one. With 5 rows, iCurRow 4 is the last index, so the form
    ''' stays where it is; iCurRow 2 loads row 3.
    ''' </summary>
    Private Sub NavigateDown()
        Dim sOldFinCode As String = sFinCode
        Try
            If iCurRow < dgvSummary.dgvData.Rows.Count - 1 Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow + 1).Cells("Fin_AR_NonDeductExpPD_Code").Value
                RetrieveFormData()
                mblnDirty = clsData.Modified.Clean
                iCurRow = iCurRow + 1
            End If
        Catch ex As Exception
            sFinCode = sOldFinCode
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Fills every detail control and numPreviousDefaultPercentage from sFinCode. The retrieve's
    ''' return value is not checked, and iDeleteDirty is set to 1 in any case.
    ''' </summary>
    Private Sub RetrieveFormData()
        With pclsTrxARNonDeductExpensesPD
            .gf_RetrieveRecord(sFinCode, cboPeriod, cboItem, cboBizSource, cboLocation, cboDepartment, txtAmt, _
                                chkDeductAggregateIncome, chkOffSet, cboBizIncome, txtOffsetAmt, _
                                chkUsePercentage, txtNonDeductExpPercentageOffset, numPreviousDefaultPercentage, chkPartialAllowable)
            iDeleteDirty = 1
        End With
    End Sub
#End Region

#Region "Data_Textbox_Event"

    ''' <summary>
    ''' Typing an offset amount or changing the business income only marks the form Dirty and clears
    ''' the error markers.
    ''' </summary>
    Private Sub DataTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboBizIncome.TextChanged, txtOffsetAmt.TextChanged
        mblnDirty = clsData.Modified.Dirty
        FinDefTax.mdiMain.ErrorProvider.Clear()
    End Sub

    ''' <summary>
    ''' Each edit to the percentage recomputes the offset amount at once.
    ''' </summary>
    Private Sub txtNonDeductExpPercentageOffset_TextChanged(sender As Object, e As System.EventArgs) Handles txtNonDeductExpPercentageOffset.TextChanged
        mblnDirty = clsData.Modified.Dirty
        ps_ComputeOffsetAmt()
        FinDefTax.mdiMain.ErrorProvider.Clear()
    End Sub

    ''' <summary>
    ''' Derives the offset amount as amount × percentage / 100, rounded to a whole number and
    ''' written into txtOffsetAmt; a percentage that fails validation gives "0". For example, 12,500
    ''' at 35 gives 4,375. Math.Round rounds halves to even by default, so 25 at 10 gives 2.5, which
    ''' becomes 2.
    ''' </summary>
    Private Sub ps_ComputeOffsetAmt()
        Dim dblAmount As Double
        With pclsTrxARNonDeductExpensesPD
            If .gf_Validate(mdiMain.ErrorProvider, txtNonDeductExpPercentageOffset, False) = True Then
                dblAmount = IsDBNumberNull(txtAmt.Text) * (IsDBNumberNull(txtNonDeductExpPercentageOffset.Text) / 100)
                dblAmount = Math.Round(dblAmount, 0)
                txtOffsetAmt.Text = FormatNumber(dblAmount, False)
            Else
                txtOffsetAmt.Text = "0"
            End If
        End With
    End Sub

    ''' <summary>
    ''' The reformatted text fires TextChanged again, which recomputes the offset amount and marks
    ''' the form Dirty.
    ''' </summary>
    Private Sub txtNonDeductExpPercentageOffset_Validated(sender As Object, e As System.EventArgs) Handles txtNonDeductExpPercentageOffset.Validated
        txtNonDeductExpPercentageOffset.Text = DrateTix.clsExtend.gf_NumBoxFormatNumber(IsDBNumberNull(txtNonDeductExpPercentageOffset.Text))
    End Sub

    ''' <summary>
    ''' In percentage mode the offset amount is recomputed. Otherwise it mirrors the amount, but
    ''' only while one of the three offset flags is set.
    ''' </summary>
    Private Sub txtAmt_TextChanged(sender As Object, e As System.EventArgs) Handles txtAmt.TextChanged
        mblnDirty = clsData.Modified.Dirty
        If chkUsePercentage.Checked = True Then
            ps_ComputeOffsetAmt()
        End If
        If chkUsePercentage.Checked = False Then
            If chkOffSet.Checked = True Or chkDeductAggregateIncome.Checked = True Or chkPartialAllowable.Checked = True Then
                txtOffsetAmt.Text = FormatNumber(IsDBNumberNull(txtAmt.Text), False)
            End If
        End If
        FinDefTax.mdiMain.ErrorProvider.Clear()
    End Sub

#End Region

#Region "btnEvents"

    ''' <summary>
    ''' Saves the percentage box as the stored default, using the one-argument save overload, after
    ''' checking "MultiProfile" save rights and validating the box. Before saving, the current
    ''' default is read and kept in numPreviousDefaultPercentage. For example, a stored default of
    ''' 20 with 30 in the box leaves 20 as the previous value, saves 30 and shows Undo.
    ''' </summary>
    Private Sub btnDefault_Click(sender As Object, e As System.EventArgs) Handles btnDefault.Click
        If clsData.gf_ValidateAllowSaveForm("MultiProfile", clsData.UserGroupId) = True Then
            With pclsTrxARNonDeductExpensesPD
                If .gf_Validate(mdiMain.ErrorProvider, txtNonDeductExpPercentageOffset, True) = True Then
                    Dim numDefaultpercentageOffset As Double = 0
                    pclsTrxARNonDeductExpensesPD.gf_IntializeNonDeductExpPDPercentageOffSet(numDefaultpercentageOffset)
                    If numDefaultpercentageOffset <> numPreviousDefaultPercentage Then
                        numPreviousDefaultPercentage = numDefaultpercentageOffset
                    End If
                    .gf_SaveRecord(IsDBNumberNull(txtNonDeductExpPercentageOffset.Text))
                    btnUndo.Visible = True
                End If
            End With
        End If
    End Sub


    ''' <summary>
    ''' Writes the kept previous default back as the stored default and into the box, which
    ''' recomputes the offset amount, then hides Undo. A previous value of 0 counts as nothing to
    ''' undo, so the click does nothing.
    ''' </summary>
    Private Sub btnUndo_Click(sender As Object, e As System.EventArgs) Handles btnUndo.Click
        If clsData.gf_ValidateAllowSaveForm("MultiProfile", clsData.UserGroupId) = True Then
            If numPreviousDefaultPercentage <> 0 Then
                pclsTrxARNonDeductExpensesPD.gf_SaveRecord(IsDBNumberNull(numPreviousDefaultPercentage))
                txtNonDeductExpPercentageOffset.Text = DrateTix.clsExtend.gf_NumBoxFormatNumber(numPreviousDefaultPercentage)
                btnUndo.Visible = False
            End If
        End If
    End Sub

#End Region


End Class
