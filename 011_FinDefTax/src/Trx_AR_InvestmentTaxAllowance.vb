''' <summary>
''' Maintains investment tax allowance records, one per business source and period. A summary grid
''' lists the records and a details tab edits the selected one, while a
''' clsTrxAR_InvestmentTaxAllowance helper does the security checks, validation, retrieval, saving
''' and deletion. Toolbar, grid and tab events all run the same chain: security check, validate,
''' save, then clear and re-initialise the form. Shared fields carry the current record code, its
''' grid row, an unsaved-changes state, and two flags that stop text changes made by code from
''' counting as user edits. Whenever an input amount changes, ps_ComputeTotal recalculates the
''' derived totals.
''' </summary>
Public Class Trx_AR_InvestmentTaxAllowance

#Region "Declaration"
    ''' <summary>
    ''' Every load, validation, save and delete goes through this helper instance.
    ''' </summary>
    Dim pclsTrxAR_InvestmentTaxAllowance As New clsTrxAR_InvestmentTaxAllowance
    ''' <summary>
    ''' Unsaved-changes state. Loading, saving and clearing set it Clean; user edits and combo
    ''' refreshes set it Dirty. The close and navigation prompts read it to decide whether to ask
    ''' about saving.
    ''' </summary>
    Dim mblnDirty As clsData.Modified
    ''' <summary>
    ''' Code of the record on screen; empty means a new record. Validation, save and delete all
    ''' receive it.
    ''' </summary>
    Dim sFinCode As String = ""
    ''' <summary>
    ''' Grid row index of the displayed record. A double click sets it and NavigateUp/NavigateDown
    ''' step it by one.
    ''' </summary>
    Dim iCurRow As Integer
    ''' <summary>
    ''' Set to 1 while a close is being handled, so tabpDetails_Leave does not show a second save
    ''' prompt. It is reset to 0 when closing is cancelled or fails.
    ''' </summary>
    Dim iClickTime As Integer
    ''' <summary>
    ''' 1 while a stored record is displayed and 0 for a new one. It is passed to gf_DeleteInfo
    ''' before any delete.
    ''' </summary>
    Dim iDeleteDirty As Integer
    ''' <summary>
    ''' While True, DataTextChanged and txtRemarks_TextChanged ignore text changes, so values filled
    ''' in by code neither mark the form dirty nor recompute totals.
    ''' </summary>
    Dim blnFormLoad As Boolean = True 'True =form is in loading process, false=form finishes loading
    ''' <summary>
    ''' True while RetrieveFormData runs. gs_RefreshForm then leaves blnFormLoad alone, because the
    ''' caller of the retrieval manages it.
    ''' </summary>
    Dim blnDoubleClick As Boolean = True
    Dim dsData As New DataGridView
    ''' <summary>
    ''' Last filter text taken from the summary grid, reapplied when the user returns to the summary
    ''' tab. The dotted placeholder counts as no filter.
    ''' </summary>
    Dim lFilter As String
    Dim dtTable As DataTable
#End Region

#Region "Constructor"
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

#End Region

#Region "Form Event Handler"
    'New windows
    Private Sub Trx_AR_InvestmentTaxAllowance_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Marks a close in progress so leaving the details tab during the prompt does nothing.
        iClickTime = 1
        ' Yes runs the same security, validation and save chain as Save and Close, and any failure
        ' cancels the close. Cancel keeps the form open, and any other answer closes without
        ' saving.
        Select Case clsData.gf_CloseForm2(Me, mblnDirty)
            Case System.Windows.Forms.DialogResult.Yes
                With pclsTrxAR_InvestmentTaxAllowance
                    If .gf_ValidateUserSecurities(True) Then
                        If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) Then
                            If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtHistoricalAdjustment, txtCurrent, txtCurrentAmtForfeited, txtUtilised, txtRemarks, Me.Name) = True Then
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
            Case System.Windows.Forms.DialogResult.Cancel
                iClickTime = 0
                e.Cancel = True
        End Select

    End Sub
    'Form Load
    Private Sub Trx_AR_InvestmentTaxAllowance_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With pclsTrxAR_InvestmentTaxAllowance
            .gf_SetMaxlengthVer2(Me, "Trx_AR_InvestmentTaxAllowance", Nothing)
            ' Fills the summary grid, year and period and business source lookups before the user
            ' can act.
            .gf_IntializeForm(Me.dgvSummary, Me.txtYear, Me.cboPeriod, Me.lblPeriod, Me.cboBizSource)

            ' In "YEAR" mode focus starts on the business source and Save and New is hidden;
            ' otherwise the period is focused first.
            If gTransactionYearType = "YEAR" Then
                cboBizSource.Focus()
                tlbBsForm.ShowSaveNNewButton = False
            Else
                cboPeriod.Focus()
            End If

        End With
        ' Cleared only after initialisation, so text set during setup is not treated as user
        ' edits.
        blnFormLoad = False
        blnDoubleClick = False

        ' Blanking cboBizSource fires TextChanged, which runs gs_RefreshForm and sets mblnDirty to
        ' Dirty. That is why the Clean reset must come after this call.
        gs_ClearForm()
        mblnDirty = clsData.Modified.Clean
    End Sub

    Private Sub Trx_AR_InvestmentTaxAllowance_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim blnChk As Boolean
        ' Closes at once if the user's group may not view "MultiTaxIncentive". mblnDirty is Clean
        ' by now, so FormClosing does not prompt.
        blnChk = clsData.gf_ValidateAllowViewForm("MultiTaxIncentive", clsData.UserGroupId, False)
        If Not blnChk Then
            Me.Close()
        End If
    End Sub


#End Region

#Region "Control Event Handler"
    Private Sub cboBizSource_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboBizSource.DataCompleteBinding
        With cboBizSource.frmLookUpDGV.dgvLookUp
            ' Hides the code and row-number columns in the business source lookup grid.
            .Columns("Fin_AR_BizSource_Code").Visible = False
            .Columns("RowNo").Visible = False
        End With
    End Sub
    Private Sub cboPeriod_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboPeriod.DataCompleteBinding
        With cboPeriod.frmLookUpDGV.dgvLookUp
            .Columns("FiscalMonth").HeaderText = "Period"
            .Columns("FiscalMonth").Width = 150
        End With
    End Sub
    Private Sub cboLookUp_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPeriod.TextChanged, cboBizSource.TextChanged
        ' Any text change in either combo reloads the details for the new business source and
        ' period pair.
        gs_RefreshForm()
    End Sub
    Private Sub gs_RefreshForm()
        If blnDoubleClick = False Then blnFormLoad = True

        mdiMain.ErrorProvider.Clear()
        ' Details are shown only when both combos are non-blank; otherwise the panel is hidden and
        ' the fields zeroed.
        If cboBizSource.Text.Trim <> "" And cboPeriod.Text.Trim <> "" Then
            Dim sPeriod As String
            ' Clearing hides the historical adjustment first, so it is visible only when re-shown
            ' below. For example, period "3" in a non-YEAR mode keeps it hidden with value "0".
            Call gs_ClearFormDetail()
            pnlData.Visible = True

            'Historical Adjustment shows only when period is 1 or Year.
            If gTransactionYearType = "YEAR" Then
                gs_RefreshFormShowHistAdjControl()
            Else
                If cboPeriod.Text = "1" Then
                    gs_RefreshFormShowHistAdjControl()
                End If
            End If

            sPeriod = cboPeriod.Text
            With pclsTrxAR_InvestmentTaxAllowance
                ' iDeleteDirty below follows whatever sFinCode holds once this call returns:
                ' non-empty is treated as a stored record.
                .gf_RetrieveRecord(sFinCode, sPeriod, cboBizSource)

                If sFinCode <> "" Then
                    iDeleteDirty = 1
                Else
                    iDeleteDirty = 0
                End If

                'Proceed with RetrieveRecord, to retrieve ITA U/F for forms with Period > 1
                .gs_RetrieveRecordIncludeBalBF(cboBizSource, sPeriod, txtStatutory, txtBalanceBF, txtHistoricalAdjustment, txtCurrent, txtCurrentAmtForfeited, txtUtilised, _
                txtBFCurrent, txtBFAmtForfeited, txtBFUtilised, txtRemarks)

            End With

            ' Recomputes the derived totals from the values just loaded.
            ps_ComputeTotal()
        Else
            gs_ClearFormDetail()
        End If

        If blnDoubleClick = False Then blnFormLoad = False
        ' Ends Dirty even if nothing was typed, so changing the business source or period and then
        ' closing still prompts to save.
        mblnDirty = clsData.Modified.Dirty
    End Sub
    Private Sub gs_RefreshFormShowHistAdjControl()
        lblHistoricalAdjustment.Visible = True
        txtHistoricalAdjustment.Visible = True
    End Sub
    ''' <summary>
    ''' Resets to new-record state. Blanking cboBizSource re-enters gs_RefreshForm, which with blank
    ''' text only clears the detail and sets mblnDirty to Dirty. Every caller therefore resets
    ''' mblnDirty afterwards.
    ''' </summary>
    Private Sub gs_ClearForm()
        sFinCode = ""
        iDeleteDirty = 0
        cboBizSource.Text = ""

        gs_ClearFormDetail()
    End Sub
    ''' <summary>
    ''' Hides the detail panel and historical adjustment and zeroes every amount box.
    ''' txtTotalUtilised is set to an empty string instead.
    ''' </summary>
    Private Sub gs_ClearFormDetail()
        With Me
            Me.pnlData.Visible = False
            Me.txtStatutory.Text = "0"
            Me.lblHistoricalAdjustment.Visible = False
            With Me.txtHistoricalAdjustment
                .Visible = False
                .Text = "0"
                .Enabled = True
                .ReadOnly = False
            End With
            Me.txtBalanceBF.Text = "0"
            Me.txtTotal.Text = "0"
            Me.txtBFCurrent.Text = "0"
            Me.txtCurrent.Text = "0"
            Me.txtCurrentTotal.Text = "0"
            Me.txtBFAmtForfeited.Text = "0"
            Me.txtCurrentAmtForfeited.Text = "0"
            Me.txtTotalAmtForfeited.Text = "0"
            Me.txtTotal2.Text = "0"
            Me.txtBFUtilised.Text = "0"
            Me.txtUtilised.Text = "0"
            Me.txtTotalUtilised.Text = ""
            Me.txtBalanceCF.Text = "0"
            Me.txtRemarks.Text = ""
        End With
    End Sub
    Private Sub dgvSummary_labelAdd() Handles dgvSummary.labelAdd_Click
        'To add a new record for DGV
        blnFormLoad = True
        With pclsTrxAR_InvestmentTaxAllowance
            .gf_ClearFormVer2(Me)

            gs_ClearForm()

            .gf_IntializeForm(Me.dgvSummary, Me.txtYear, Me.cboPeriod, Me.lblPeriod, Me.cboBizSource)
        End With
        blnFormLoad = False
        If gTransactionYearType = "YEAR" Then
            cboBizSource.Focus()
        Else
            cboPeriod.Focus()
        End If

        ' Clean is set after the clear, because gs_ClearForm's combo change leaves the form Dirty.
        mblnDirty = clsData.Modified.Clean
        tabInfomation.SelectTab("tabpDetails")
    End Sub
    'Double click on the datagridview
    Private Sub dgvSummary_DoubleClick() Handles dgvSummary.DGV_Ext_CellDoubleClick
        'Call Double Click event
        If dgvSummary.dgvData.RowCount <= 0 Then
        Else
            ' Keeps the record code and grid row so NavigateUp/NavigateDown can step from this
            ' row.
            sFinCode = dgvSummary.dgvData.CurrentRow.Cells("Fin_AR_InvestmentTaxAllowance_Code").Value
            iCurRow = dgvSummary.dgvData.CurrentRow.Index
            blnFormLoad = True
            Call RetrieveFormData()
            blnFormLoad = False
            tabInfomation.SelectTab("tabpDetails")
            If gTransactionYearType = "YEAR" Then
                cboBizSource.Focus()
            Else
                cboPeriod.Focus()
            End If

            ' Remembers the grid's filter text unless it is blank or the dotted placeholder.
            If dgvSummary.lblFilter.Text <> "" Then
                If dgvSummary.lblFilter.Text <> ".........." Then
                    lFilter = dgvSummary.lblFilter.Text
                End If
            End If
            iDeleteDirty = 1
            ' Set last because the retrieval's combo changes run gs_RefreshForm, which leaves the
            ' form Dirty.
            mblnDirty = clsData.Modified.Clean
        End If
    End Sub
    Private Sub tabpDetails_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabpDetails.Leave
        ' During a close the close handler owns the prompt, so nothing happens here.
        If iClickTime = 1 Then
        Else
            ' Acts only when the tab control itself has focus, that is, when the user is switching
            ' tabs.
            If tabInfomation.Focused Then
                Dim dlgResult As DialogResult = clsData.gf_CloseForm(mblnDirty)
                If dlgResult = DialogResult.Yes Then
                    ' Yes saves and clears for a new record; Cancel keeps the edits; any other answer
                    ' discards them.
                    tlbBsForm_ToolBarbtnSaveNNew_Click()
                ElseIf dlgResult <> DialogResult.Cancel Then
                    With pclsTrxAR_InvestmentTaxAllowance
                        .gf_ClearFormVer2(Me)

                        gs_ClearForm()

                        .gf_IntializeForm(Me.dgvSummary, Me.txtYear, Me.cboPeriod, Me.lblPeriod, Me.cboBizSource)
                    End With
                    mblnDirty = clsData.Modified.Clean
                End If
            End If
        End If
    End Sub
#End Region

#Region "Tab Control Event Handler"
    Private Sub TabInfomation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabInfomation.Click
        'To add a new record if press add new 
        If tabInfomation.SelectedIndex = 0 Then
            ' On the first tab, unsaved changes send the user back to the details tab instead of
            ' discarding them.
            If mblnDirty = clsData.Modified.Dirty Then
                tabInfomation.SelectTab("tabpDetails")
                Exit Sub
            End If
            ' Clears and re-initialises under blnFormLoad so the reset is not seen as user edits.
            blnFormLoad = True
            With pclsTrxAR_InvestmentTaxAllowance
                .gf_ClearFormVer2(Me)

                gs_ClearForm()

                .gf_IntializeForm(Me.dgvSummary, Me.txtYear, Me.cboPeriod, Me.lblPeriod, Me.cboBizSource)
            End With
            blnFormLoad = False
            mdiMain.ErrorProvider.Clear()
            mblnDirty = clsData.Modified.Clean

            iDeleteDirty = 0

            'to refresh the value on the datagridview
            If lFilter = "" Or lFilter = ".........." Then
                Exit Sub
            Else
                dtTable = dgvSummary.dgvData.DataSource
                ' Scans columns 1 to Count-2, skipping the first and last. Each string column
                ' overwrites RowFilter with a LIKE test, with quotes doubled (ab'c becomes ab''c).
                ' The loop stops at the first column with MaxLength > 0 whose filter leaves rows.
                ' If none qualifies, the filter from the last string column tried stays applied.
                For i As Integer = 1 To dtTable.Columns.Count - 2
                    If dtTable.Columns.Item(i).DataType.Equals(GetType(String)) Then
                        dtTable.DefaultView.RowFilter = "" & dtTable.Columns.Item(i).ColumnName & " Like '%" & lFilter.Replace("'", "''") & "%'"
                    End If

                    If dtTable.Columns.Item(i).MaxLength > 0 Then
                        If dtTable.DefaultView.Count > 0 Then
                            dgvSummary.dgvData.DataSource = dtTable
                            Exit For
                        End If
                    End If
                Next
            End If
        Else
            ' On any other tab, focuses the first input for the year type, marks the form Clean
            ' and stores the grid's filter unless it is the placeholder.
            If gTransactionYearType = "YEAR" Then
                cboBizSource.Focus()
            Else
                cboPeriod.Focus()
            End If
            mblnDirty = clsData.Modified.Clean


            If dgvSummary.lblFilter.Text = ".........." Then
                Exit Sub
            Else
                lFilter = dgvSummary.lblFilter.Text
            End If
        End If
    End Sub
#End Region

#Region "ToolBar Event Handler"
    'Save and Close
    Private Sub tlbBsForm_ToolBarbtnSaveNClose_Click() Handles tlbBsForm.ToolBarbtnSaveNClose_Click
        With pclsTrxAR_InvestmentTaxAllowance
            ' Each step must succeed before the next. The form closes only after a successful
            ' save, and by then it is Clean, so FormClosing does not prompt again.
            If .gf_ValidateUserSecurities(True) Then
                If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) Then
                    If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtHistoricalAdjustment, txtCurrent, txtCurrentAmtForfeited, txtUtilised, txtRemarks, Me.Name) Then
                        mblnDirty = clsData.Modified.Clean
                        Me.Close()
                    End If
                End If
            End If
        End With
    End Sub
    'Save and New
    Private Sub tlbBsForm_ToolBarbtnSaveNNew_Click() Handles tlbBsForm.ToolBarbtnSaveNNew_Click
        With pclsTrxAR_InvestmentTaxAllowance
            ' On any failure nothing is cleared, so the user keeps the entered values.
            If .gf_ValidateUserSecurities(True) Then
                If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) Then
                    If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtHistoricalAdjustment, txtCurrent, txtCurrentAmtForfeited, txtUtilised, txtRemarks, Me.Name) Then
                        .gf_ClearFormVer2(Me)

                        gs_ClearForm()

                        .gf_IntializeForm(Me.dgvSummary, Me.txtYear, Me.cboPeriod, Me.lblPeriod, Me.cboBizSource)
                        mblnDirty = clsData.Modified.Clean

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
    'Delete
    Private Sub tlbBsForm_ToolBarbtnDelete_Click() Handles tlbBsForm.ToolBarbtnDelete_Click
        With pclsTrxAR_InvestmentTaxAllowance
            ' Delete passes False to the security check, while the save paths pass True.
            If .gf_ValidateUserSecurities(False) Then
                ' Deletion goes ahead only if the confirmation driven by iDeleteDirty returns Yes.
                If clsData.gf_DeleteInfo(iDeleteDirty, False) = DialogResult.Yes Then
                    If .gf_DeleteRecord(sFinCode, Me.Name) Then
                        .gf_ClearFormVer2(Me)

                        gs_ClearForm()

                        .gf_IntializeForm(Me.dgvSummary, Me.txtYear, Me.cboPeriod, Me.lblPeriod, Me.cboBizSource)
                        mblnDirty = clsData.Modified.Clean

                        ' After a delete the user is returned to the summary tab.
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
    'Close
    Private Sub tlbBsForm_ToolBarbtnClose_Click() Handles tlbBsForm.ToolBarbtnClose_Click
        iClickTime = 1

        ' Yes runs Save and Close; any answer other than Cancel discards the edits by marking the
        ' form Clean.
        Dim dlgResult As DialogResult = clsData.gf_CloseForm(Me, mblnDirty)
        If dlgResult = DialogResult.Yes Then
            tlbBsForm_ToolBarbtnSaveNClose_Click()
        ElseIf dlgResult <> DialogResult.Cancel Then
            mblnDirty = clsData.Modified.Clean
        End If

        iClickTime = 0
    End Sub
    'Navigate Down
    Private Sub tlbBsForm_ToolBarbtnDown_Click() Handles tlbBsForm.ToolBarbtnDown_Click
        ' Yes saves first and moves only if the whole save chain succeeds. Any other answer moves
        ' without saving.
        If clsData.gf_NavigateRecord(mblnDirty) = DialogResult.Yes Then
            With pclsTrxAR_InvestmentTaxAllowance
                If .gf_ValidateUserSecurities(True) Then
                    If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) Then
                        If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtHistoricalAdjustment, txtCurrent, txtCurrentAmtForfeited, txtUtilised, txtRemarks, Me.Name) Then
                            ' The form is cleared and re-initialised before moving, all under
                            ' blnFormLoad.
                            blnFormLoad = True
                            .gf_ClearFormVer2(Me)

                            gs_ClearForm()

                            .gf_IntializeForm(Me.dgvSummary, Me.txtYear, Me.cboPeriod, Me.lblPeriod, Me.cboBizSource)
                            Call NavigateDown()
                            blnFormLoad = False

                            If gTransactionYearType = "YEAR" Then
                                cboBizSource.Focus()
                            Else
                                cboPeriod.Focus()
                            End If

                        End If
                    End If
                End If
            End With
        Else
            blnFormLoad = True
            Call NavigateDown()
            blnFormLoad = False

            If gTransactionYearType = "YEAR" Then
                cboBizSource.Focus()
            Else
                cboPeriod.Focus()
            End If

        End If
    End Sub
    'Navigate Up
    Private Sub tlbBsForm_ToolBarbtnUp_Click() Handles tlbBsForm.ToolBarbtnUp_Click
        ' Mirrors Navigate Down, stepping one row up instead.
        If clsData.gf_NavigateRecord(mblnDirty) = DialogResult.Yes Then
            With pclsTrxAR_InvestmentTaxAllowance
                If .gf_ValidateUserSecurities(True) Then
                    If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) Then
                        If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtHistoricalAdjustment, txtCurrent, txtCurrentAmtForfeited, txtUtilised, txtRemarks, Me.Name) Then
                            blnFormLoad = True
                            .gf_ClearFormVer2(Me)

                            gs_ClearForm()

                            .gf_IntializeForm(Me.dgvSummary, Me.txtYear, Me.cboPeriod, Me.lblPeriod, Me.cboBizSource)
                            Call NavigateUp()
                            blnFormLoad = False
                            If gTransactionYearType = "YEAR" Then
                                cboBizSource.Focus()
                            Else
                                cboPeriod.Focus()
                            End If

                        End If
                    End If
                End If
            End With
        Else
            blnFormLoad = True
            Call NavigateUp()
            blnFormLoad = False

            If gTransactionYearType = "YEAR" Then
                cboBizSource.Focus()
            Else
                cboPeriod.Focus()
            End If

        End If
    End Sub
    Private Sub NavigateUp()
        Dim sOldFinCode As String = sFinCode
        Try
            ' Row 0 is the first row, so nothing moves from there.
            If iCurRow > 0 Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow - 1).Cells("Fin_AR_InvestmentTaxAllowance_Code").Value
                Call RetrieveFormData()
                mblnDirty = clsData.Modified.Clean
                ' Decremented only after the retrieval returns without an exception, so a failure
                ' leaves the position where it was.
                iCurRow -= 1
            End If
        Catch ex As Exception
            ' Restores the previous code. The flag is reset too, since an exception inside
            ' RetrieveFormData skips its own reset.
            sFinCode = sOldFinCode
            blnDoubleClick = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub
    Private Sub NavigateDown()
        ' Exceptions are reported, and iCurRow moves only after retrieval returns without one, so
        ' a failure leaves the position unchanged.
        Dim sOldFinCode As String = sFinCode
        Try
            ' The last row index is Rows.Count - 1. For example, with 5 rows and iCurRow 4 nothing
            ' moves.
            If iCurRow < dgvSummary.dgvData.Rows.Count - 1 Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow + 1).Cells("Fin_AR_InvestmentTaxAllowance_Code").Value
                Call RetrieveFormData()
                mblnDirty = clsData.Modified.Clean
                iCurRow += 1
            End If
        Catch ex As Exception
            sFinCode = sOldFinCode
            blnDoubleClick = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub
    Private Sub RetrieveFormData()
        ' Combo changes made by the retrieval run gs_RefreshForm, and this flag makes it leave
        ' blnFormLoad as the caller set it.
        blnDoubleClick = True
        With pclsTrxAR_InvestmentTaxAllowance
            ' Totals and the delete flag are updated only when the retrieval reports success.
            If .gf_RetrieveRecord(sFinCode, cboPeriod, cboBizSource) Then
                ps_ComputeTotal()
                iDeleteDirty = 1
            End If
        End With
        blnDoubleClick = False
    End Sub
#End Region

#Region "Custom Function"
    Private Sub DataTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCurrent.TextChanged, txtCurrentAmtForfeited.TextChanged, txtUtilised.TextChanged, txtHistoricalAdjustment.TextChanged
        ' Only user edits count. Code that fills these boxes runs with blnFormLoad True.
        If blnFormLoad = False Then
            mblnDirty = clsData.Modified.Dirty
            mdiMain.ErrorProvider.Clear()
            ps_ComputeTotal()
        End If
    End Sub

    ''' <summary>
    ''' Each step writes a text box that later steps read back. For example, historical 100 +
    ''' balance B/F 200 gives a total of 300. Not recognised is 50 + 70 = 120 and forfeited 10 + 5 =
    ''' 15, so the second total is 105. Utilised 20 + 30 = 50, so the balance C/F is 300 + 105 - 50
    ''' = 355.
    ''' </summary>
    Private Sub ps_ComputeTotal()
        Dim dAmtTotal As Double

        'Total for Amount Considered For Deferred Tax Assets
        dAmtTotal = IsDBNumberNull(txtHistoricalAdjustment.Text) + IsDBNumberNull(txtBalanceBF.Text)
        ' False converts to 0 digits after the decimal, so totals show as whole numbers and later
        ' steps read these rounded texts.
        txtTotal.Text = FormatNumber(dAmtTotal, False)

        'Total for Amount Not Recognised As Deferred Tax Asset
        dAmtTotal = IsDBNumberNull(txtBFCurrent.Text) + IsDBNumberNull(txtCurrent.Text)
        txtCurrentTotal.Text = FormatNumber(dAmtTotal, False)

        'Total of Amount Forfeited
        dAmtTotal = IsDBNumberNull(txtBFAmtForfeited.Text) + IsDBNumberNull(txtCurrentAmtForfeited.Text)
        txtTotalAmtForfeited.Text = FormatNumber(dAmtTotal, False)

        ' Net amount not recognised: the current total minus the total forfeited.
        dAmtTotal = IsDBNumberNull(txtCurrentTotal.Text) - IsDBNumberNull(txtTotalAmtForfeited.Text)
        txtTotal2.Text = FormatNumber(dAmtTotal, False)

        'Total for ITA Utilised
        dAmtTotal = IsDBNumberNull(txtBFUtilised.Text) + IsDBNumberNull(txtUtilised.Text)
        txtTotalUtilised.Text = FormatNumber(dAmtTotal, False)

        'Total for Balance C/F
        dAmtTotal = (IsDBNumberNull(txtTotal.Text) + IsDBNumberNull(txtTotal2.Text)) - IsDBNumberNull(txtTotalUtilised.Text)
        txtBalanceCF.Text = FormatNumber(dAmtTotal, False)
    End Sub

    Private Sub txtRemarks_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRemarks.TextChanged
        ' Remarks mark the form dirty and clear errors but, having no amount, trigger no
        ' recompute.
        If blnFormLoad = False Then
            mblnDirty = clsData.Modified.Dirty
            mdiMain.ErrorProvider.Clear()
        End If
    End Sub
#End Region
End Class
