''' <summary>
''' A Windows Forms screen for entering and browsing pioneer loss records per business source and
''' period, with a summary grid tab listing records and a details tab editing one. Picking a
''' business source and period, double-clicking a grid row, or stepping up or down loads the record
''' and its brought-forward balances through pclsTrxARPioneerLoss. ps_ComputeTotal then derives the
''' forfeited total and the carried-forward balance from the text boxes. The handlers share state:
''' sFinCode keys the loaded record, iCurRow tracks the grid position, mblnDirty tracks unsaved
''' edits, and blnFormLoad and blnDoubleClick hold back change tracking and repeated retrieval while
''' the code fills controls itself. Every save path checks security, then validates, and saves only
''' if both pass.
''' </summary>
Public Class Trx_AR_PioneerLoss

#Region " declaration "

    ''' <summary>
    ''' Business object that does the validation, retrieval, saving and deleting for every handler
    ''' below.
    ''' </summary>
    Private pclsTrxARPioneerLoss As New clsTrxARPioneerLoss
    ''' <summary>
    ''' Clean/Dirty flag read by the close, tab and navigation prompts. User edits set it to Dirty,
    ''' and so does every gs_RefreshForm call.
    ''' </summary>
    Private mblnDirty As clsData.Modified
    ''' <summary>
    ''' Key of the record loaded into the details tab. gs_ClearForm resets it to empty for a new
    ''' entry, and gs_RefreshForm retrieves by key only when it is non-empty.
    ''' </summary>
    Private sFinCode As String = ""
    ''' <summary>
    ''' Index of the grid row last opened. NavigateUp and NavigateDown step from it to the
    ''' neighbouring row.
    ''' </summary>
    Private iCurRow As Integer
    ''' <summary>
    ''' Set to 1 while a close is under way so that tabpDetails_Leave skips its own save prompt. It
    ''' is put back to 0 when the close is cancelled or finished.
    ''' </summary>
    Private iClickTime As Integer
    ''' <summary>
    ''' Passed to clsData.gf_DeleteInfo: 1 when a stored record is loaded, 0 for a new or cleared
    ''' form.
    ''' </summary>
    Private iDeleteDirty As Integer
    ''' <summary>
    ''' While True, DataTextChanged ignores text changes, so controls filled by code are not counted
    ''' as user edits. It stays True until Load finishes.
    ''' </summary>
    Private blnFormLoad As Boolean = True
    ''' <summary>
    ''' True only while RetrieveFormData loads a record, so the combo TextChanged refreshes fired
    ''' during that load skip their own retrieval and leave blnFormLoad alone.
    ''' </summary>
    Private blnDoubleClick As Boolean = True
    Dim dsData As New System.Windows.Forms.DataGridView
    ''' <summary>
    ''' Filter text last taken from the summary grid's filter label, reapplied when returning to the
    ''' summary tab.
    ''' </summary>
    Private lFilter As String
    Private dtTable As DataTable

#End Region

#Region " form event "

    Private Sub Trx_AR_PioneerLoss_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Raised first so that the tab Leave event fired while the form closes exits without
        ' prompting.
        iClickTime = 1
        ' Yes saves before closing, and a failed security check, validation or save cancels the
        ' close. No lets the close go ahead unsaved. Cancel keeps the form open.
        Select Case clsData.gf_CloseForm2(Me, mblnDirty)
            Case MsgBoxResult.Yes
                With pclsTrxARPioneerLoss
                    If .gf_ValidateUserSecurities = True Then
                        If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource, txtPioneerForfeited) = True Then
                            If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtHistoricalAdjustment, txtPioneerForfeited, Me.Name) = True Then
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
            Case MsgBoxResult.No
            Case MsgBoxResult.Cancel
                iClickTime = 0
                e.Cancel = True
        End Select
    End Sub

    Private Sub Trx_AR_PioneerLoss_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With pclsTrxARPioneerLoss
            ' Sets control lengths, then fills the summary grid, year, period label and lookups
            ' before any flag is lowered.
            .gf_SetMaxlengthVer2(Me, "Trx_AR_PioneerLoss")
            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
        End With

        ' For the yearly transaction type the business source is focused first; otherwise the
        ' period is.
        If gTransactionYearType = "YEAR" Then
            cboBizSource.Focus()
        Else
            cboPeriod.Focus()
        End If

        ' Lowered only after setup, so change events raised during initialisation do not mark the
        ' form dirty.
        blnFormLoad = False
        blnDoubleClick = False

        ' Clearing the business source fires gs_RefreshForm, which sets Dirty, so Clean must be
        ' set again after this call.
        Call gs_ClearForm()
        mblnDirty = clsData.Modified.Clean
    End Sub

    Private Sub Trx_AR_PioneerLoss_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Dim blnAllow As Boolean
        ' Closes the form right after it appears if the user's group may not view "MultiBizLoss".
        blnAllow = clsData.gf_ValidateAllowViewForm("MultiBizLoss", clsData.UserGroupId, False)
        If blnAllow = False Then
            Me.Close()
        End If
    End Sub

#End Region

#Region " cbo event "

    Private Sub cboBizSource_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboBizSource.DataCompleteBinding
        With cboBizSource.frmLookUpDGV.dgvLookUp
            ' Hides the key and row-number columns so the lookup shows only readable fields.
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

    ''' <summary>
    ''' Any change to either combo reloads or clears the details for the new selection.
    ''' </summary>
    Private Sub cboLookUp_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPeriod.TextChanged, cboBizSource.TextChanged
        Call gs_RefreshForm()
    End Sub

#End Region

#Region " procedure "

    Private Sub gs_RefreshForm()

        ' Outside RetrieveFormData, blnFormLoad is raised for the whole refresh so the amounts
        ' filled below do not trigger DataTextChanged. During RetrieveFormData the flags are left
        ' as they are.
        If blnDoubleClick = False Then
            blnFormLoad = True
        End If

        mdiMain.ErrorProvider.Clear()

        ' Both a business source and a period are needed. Otherwise the details are zeroed and the
        ' panel is hidden.
        If cboBizSource.Text.Trim <> "" And cboPeriod.Text.Trim <> "" Then
            Call gs_ClearFormDetail()
            pnlData.Visible = True

            ' The historical adjustment is shown for the yearly type, or for period "1" otherwise;
            ' gs_ClearFormDetail hid it just before.
            If gTransactionYearType = "YEAR" Then
                Call gs_RefreshFormShowHistAdjControl()
            ElseIf cboPeriod.Text = "1" Then
                Call gs_RefreshFormShowHistAdjControl()
            End If

            ' Skipped during RetrieveFormData, which does its own retrieval and totals.
            If blnDoubleClick = False Then
                Dim sCurrentFiscalMonth As String = cboPeriod.Text
                With pclsTrxARPioneerLoss
                    ' The return value of this lookup is not used; only the sFinCode check and the
                    ' second retrieval below decide whether a stored, deletable record is loaded.
                    .gf_RetrieveRecord(sFinCode, sCurrentFiscalMonth, cboBizSource)
                    iDeleteDirty = 0
                    If sFinCode <> "" Then
                        If .gf_RetrieveRecord(sFinCode, cboPeriod, cboBizSource) = True Then
                            iDeleteDirty = 1
                        End If
                    End If

                    ' Fills the brought-forward figures and current amounts for this source and
                    ' month, so the totals can then be recomputed from the boxes.
                    .gs_RetrieveRecordIncludeBalBF(cboBizSource, sCurrentFiscalMonth, txtHistoricalAdjustment, _
                                                    txtBalanceBF, txtAdjustedLoss, txtOffsetPioneer, _
                                                    txtPioneerForfeitedBF, txtPioneerForfeited)

                    Call ps_ComputeTotal()
                End With
            End If

        Else
            Call gs_ClearFormDetail()
        End If

        If blnDoubleClick = False Then
            blnFormLoad = False
        End If

        ' Set on every refresh, even a clear. Callers that need Clean (Load, Add, double-click,
        ' navigation) reset it afterwards.
        mblnDirty = clsData.Modified.Dirty

    End Sub

    Private Sub gs_RefreshFormShowHistAdjControl()
        lblHistoricalAdjustment.Visible = True
        txtHistoricalAdjustment.Visible = True
    End Sub

    ''' <summary>
    ''' Full reset for a new entry. Blanking cboBizSource fires gs_RefreshForm, which clears the
    ''' details again and sets Dirty.
    ''' </summary>
    Private Sub gs_ClearForm()
        sFinCode = ""
        iDeleteDirty = 0
        cboBizSource.Text = ""

        Call gs_ClearFormDetail()
    End Sub

    Private Sub gs_ClearFormDetail()
        ' Every amount is reset to "0", so ps_ComputeTotal on a cleared form gives zero totals.
        pnlData.Visible = False
        lblHistoricalAdjustment.Visible = False
        With txtHistoricalAdjustment
            .Visible = False
            .Text = "0"
            .Enabled = True
            .ReadOnly = False
        End With
        txtBalanceBF.Text = "0"
        txtAdjustedLoss.Text = "0"
        txtOffsetPioneer.Text = "0"

        txtPioneerForfeitedBF.Text = "0"
        txtPioneerForfeited.Text = "0"
        txtPioneerForfeitedTotal.Text = "0"
        txtBalanceCF.Text = "0"
    End Sub

#End Region

#Region " datagrid event "

    Private Sub dgvSummary_labelAdd() Handles dgvSummary.labelAdd_Click
        ' Held True while the form is reset and reinitialised so the cleared text boxes are not
        ' counted as edits.
        blnFormLoad = True

        With pclsTrxARPioneerLoss
            .gf_ClearFormVer2(Me)

            Call gs_ClearForm()

            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
        End With

        blnFormLoad = False

        If gTransactionYearType = "YEAR" Then
            cboBizSource.Focus()
        Else
            cboPeriod.Focus()
        End If
        ' Set to Clean after the reset because the refresh fired by clearing the combo set Dirty.
        mblnDirty = clsData.Modified.Clean
        tabInfomation.SelectTab("tabpDetails")

    End Sub

    Private Sub dgvSummary_DoubleClick() Handles dgvSummary.DGV_Ext_CellDoubleClick

        ' An empty grid has no current row to open.
        If dgvSummary.dgvData.RowCount <= 0 Then
            Exit Sub
        End If

        ' The row index is kept so that Up and Down can move from this row later.
        sFinCode = dgvSummary.dgvData.CurrentRow.Cells("Fin_AR_PioneerLoss_Code").Value
        iCurRow = dgvSummary.dgvData.CurrentRow.Index
        Call RetrieveFormData()

        tabInfomation.SelectTab("tabpDetails")
        If gTransactionYearType = "YEAR" Then
            cboBizSource.Focus()
        Else
            cboPeriod.Focus()
        End If

        ' The filter label text is kept unless it is empty or the "..........", so
        ' TabInfomation_Click can reapply it later.
        If dgvSummary.lblFilter.Text <> "" Then
            If dgvSummary.lblFilter.Text <> ".........." Then
                lFilter = dgvSummary.lblFilter.Text
            End If
        End If

        iDeleteDirty = 1
        mblnDirty = clsData.Modified.Clean

    End Sub

#End Region

#Region " tabInfomation event "

    Private Sub tabpDetails_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabpDetails.Leave
        If iClickTime = 1 Then
            Exit Sub
        End If

        If tabInfomation.Focused = True Then
            ' Runs only when the tab control itself has focus. Yes saves and starts a new entry,
            ' Cancel leaves everything as it is, and any other answer discards the edits and
            ' resets the form.
            Dim closeResult As MsgBoxResult = clsData.gf_CloseForm(mblnDirty)
            If closeResult = MsgBoxResult.Yes Then
                Call tlbBsForm_ToolBarbtnSaveNNew_Click()
            ElseIf closeResult <> MsgBoxResult.Cancel Then
                With pclsTrxARPioneerLoss
                    .gf_ClearFormVer2(Me)
                    Call gs_ClearForm()
                    .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
                End With
                mblnDirty = clsData.Modified.Clean
            End If
        End If
    End Sub

    Private Sub TabInfomation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabInfomation.Click

        Dim i As Integer
        ' Index 0 is the summary tab. Unsaved edits force the user back to the details tab.
        If tabInfomation.SelectedIndex = 0 Then
            If mblnDirty = clsData.Modified.Dirty Then
                tabInfomation.SelectTab("tabpDetails")
                Exit Sub
            End If
            blnFormLoad = True

            With pclsTrxARPioneerLoss
                .gf_ClearFormVer2(Me)
                Call gs_ClearForm()
                .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
            End With

            blnFormLoad = False
            mdiMain.ErrorProvider.Clear()
            mblnDirty = clsData.Modified.Clean
            iDeleteDirty = 0

            ' With no remembered filter the grid stays as gf_IntializeForm left it.
            If lFilter = "" Or lFilter = ".........." Then
                Exit Sub
            End If

            dtTable = CType(dgvSummary.dgvData.DataSource, DataTable)

            'For Loop start from 1 not 0,mean always start from the column not RowNo
            'For Loop end at the column Rowcount minus 2 not cut the last column 'temp_string'

            For i = 1 To dtTable.Columns.Count - 2
                'We will filter only CHAR columns
                If dtTable.Columns(i).DataType.Equals(GetType(String)) Then
                    ' Each string column in turn overwrites the view's filter. Single quotes are
                    ' doubled for RowFilter syntax: ab'c becomes Like '%ab''c%'.
                    dtTable.DefaultView.RowFilter = "" & dtTable.Columns(i).ColumnName & " Like '%" & lFilter.Replace("'", "''") & "%'"
                End If

                'check if there have value return from filter table with this condition
                If dtTable.Columns(i).MaxLength > 0 Then
                    ' The first column with a positive MaxLength whose filter matches any row ends
                    ' the loop. If none match, the filter set for the last string column stays on
                    ' the view.
                    If dtTable.DefaultView.Count > 0 Then
                        dgvSummary.dgvData.DataSource = dtTable
                        Exit For
                    End If
                End If
            Next
        Else
            ' On the details tab, focus moves to the first selector, the form is marked Clean and
            ' the filter label is remembered.
            If gTransactionYearType = "YEAR" Then
                cboBizSource.Focus()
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

#Region " toolbar event "

    Private Sub tlbBsForm_ToolBarbtnSaveNClose_Click() Handles tlbBsForm.ToolBarbtnSaveNClose_Click
        ' Closes only after a successful save. gf_Validate gets the ErrorProvider for its
        ' messages, and a failure leaves the form open.
        With pclsTrxARPioneerLoss
            If .gf_ValidateUserSecurities = True Then
                If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource, txtPioneerForfeited) = True Then
                    If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtHistoricalAdjustment, txtPioneerForfeited, Me.Name) = True Then
                        mblnDirty = clsData.Modified.Clean
                        Me.Close()
                    End If
                End If
            End If
        End With
    End Sub

    Private Sub tlbBsForm_ToolBarbtnSaveNNew_Click() Handles tlbBsForm.ToolBarbtnSaveNNew_Click
        ' Same chain as Save and Close, but on success the form is reset for a new entry instead
        ' of closing.
        With pclsTrxARPioneerLoss
            If .gf_ValidateUserSecurities = True Then
                If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource, txtPioneerForfeited) = True Then
                    If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtHistoricalAdjustment, txtPioneerForfeited, Me.Name) = True Then
                        .gf_ClearFormVer2(Me)
                        Call gs_ClearForm()
                        .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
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

    Private Sub tlbBsForm_ToolBarbtnDelete_Click() Handles tlbBsForm.ToolBarbtnDelete_Click
        With pclsTrxARPioneerLoss
            ' The security check gets False here. The confirmation gets iDeleteDirty. After a
            ' delete the form resets and the summary tab is selected.
            If .gf_ValidateUserSecurities(False) = True Then
                If clsData.gf_DeleteInfo(iDeleteDirty, False) = MsgBoxResult.Yes Then
                    If .gf_DeleteRecord(sFinCode, Me.Name) = True Then
                        .gf_ClearFormVer2(Me)
                        Call gs_ClearForm()
                        .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
                        mblnDirty = clsData.Modified.Clean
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

    Private Sub tlbBsForm_ToolBarbtnClose_Click() Handles tlbBsForm.ToolBarbtnClose_Click
        iClickTime = 1

        ' Yes goes through Save and Close. No only marks the form Clean. The guard flag is reset
        ' on every path.
        Dim closeResult As MsgBoxResult = clsData.gf_CloseForm(Me, mblnDirty)
        If closeResult = MsgBoxResult.Yes Then
            Call tlbBsForm_ToolBarbtnSaveNClose_Click()
        ElseIf closeResult = MsgBoxResult.No Then
            mblnDirty = clsData.Modified.Clean
        End If
        iClickTime = 0
    End Sub

    Private Sub tlbBsForm_ToolBarbtnDown_Click() Handles tlbBsForm.ToolBarbtnDown_Click
        With pclsTrxARPioneerLoss
            ' When gf_NavigateRecord answers Yes, the current record is saved before moving, and a
            ' failed save means no move. Any other answer moves without saving.
            If clsData.gf_NavigateRecord(mblnDirty) = MsgBoxResult.Yes Then
                If .gf_ValidateUserSecurities = True Then
                    If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource, txtPioneerForfeited) = True Then
                        If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtHistoricalAdjustment, txtPioneerForfeited, Me.Name) = True Then
                            .gf_ClearFormVer2(Me)
                            Call gs_ClearForm()
                            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
                            NavigateDown()
                            If gTransactionYearType = "YEAR" Then
                                cboBizSource.Focus()
                            Else
                                cboPeriod.Focus()
                            End If
                        End If
                    End If
                End If
            Else
                NavigateDown()
                If gTransactionYearType = "YEAR" Then
                    cboBizSource.Focus()
                Else
                    cboPeriod.Focus()
                End If
            End If
        End With
    End Sub

    Private Sub tlbBsForm_ToolBarbtnUp_Click() Handles tlbBsForm.ToolBarbtnUp_Click
        With pclsTrxARPioneerLoss
            ' Mirrors the Down handler but moves one row up.
            If clsData.gf_NavigateRecord(mblnDirty) = MsgBoxResult.Yes Then
                If .gf_ValidateUserSecurities = True Then
                    If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource, txtPioneerForfeited) = True Then
                        If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtHistoricalAdjustment, txtPioneerForfeited, Me.Name) = True Then
                            .gf_ClearFormVer2(Me)
                            Call gs_ClearForm()
                            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
                            NavigateUp()
                            If gTransactionYearType = "YEAR" Then
                                cboBizSource.Focus()
                            Else
                                cboPeriod.Focus()
                            End If
                        End If
                    End If
                End If
            Else
                NavigateUp()
                If gTransactionYearType = "YEAR" Then
                    cboBizSource.Focus()
                Else
                    cboPeriod.Focus()
                End If
            End If
        End With
    End Sub

    Private Sub NavigateUp()
        Try
            ' Row 0 has nothing above it. iCurRow changes only after RetrieveFormData returns, so
            ' a failed load keeps the old position.
            If iCurRow > 0 Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow - 1).Cells("Fin_AR_PioneerLoss_Code").Value
                Call RetrieveFormData()

                mblnDirty = clsData.Modified.Clean
                iCurRow = iCurRow - 1
            End If
        Catch ex As Exception
            ' Resets blnDoubleClick because an exception inside RetrieveFormData would otherwise
            ' leave gs_RefreshForm skipping retrieval.
            blnDoubleClick = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    Private Sub NavigateDown()
        Try

            ' With 5 rows and iCurRow 4, Count - 1 = 4, so the last row does not move.
            If iCurRow < (dgvSummary.dgvData.Rows.Count - 1) Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow + 1).Cells("Fin_AR_PioneerLoss_Code").Value
                Call RetrieveFormData()

                mblnDirty = clsData.Modified.Clean
                iCurRow = iCurRow + 1
            End If
        Catch ex As Exception
            blnDoubleClick = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    Private Sub RetrieveFormData()
        ' While this flag is True, the combo TextChanged refreshes raised during the load skip
        ' their own retrieval. It is lowered at the end.
        blnDoubleClick = True
        With pclsTrxARPioneerLoss
            ' The balances, totals and delete flag are filled only when the record is found by its
            ' key.
            If .gf_RetrieveRecord(sFinCode, cboPeriod, cboBizSource) Then
                .gs_RetrieveRecordIncludeBalBF(cboBizSource, cboPeriod.Text, txtHistoricalAdjustment, _
                                                txtBalanceBF, txtAdjustedLoss, txtOffsetPioneer, _
                                                txtPioneerForfeitedBF, txtPioneerForfeited)
                Call ps_ComputeTotal()

                iDeleteDirty = 1
            End If
        End With

        blnDoubleClick = False
    End Sub

#End Region

#Region " data changed "

    Private Sub DataTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHistoricalAdjustment.TextChanged, txtPioneerForfeited.TextChanged
        ' Only the two editable amounts are tracked. Each user change marks the form dirty, clears
        ' old validation marks and recomputes the totals.
        If blnFormLoad = False Then
            mblnDirty = clsData.Modified.Dirty
            mdiMain.ErrorProvider.Clear()
            Call ps_ComputeTotal()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Each box's text goes through clsExtended.IsDBNumberNull before adding. Example: forfeited BF
    ''' 100 plus forfeited 50 gives 150. Then historical adjustment 0 + balance BF 1000 + adjusted
    ''' loss -200 + offset -300 + 150 gives a carried-forward balance of 650.
    ''' </summary>
    Private Sub ps_ComputeTotal()
        Dim dToalAmount As Double

        dToalAmount = clsExtended.IsDBNumberNull(txtPioneerForfeitedBF.Text) + clsExtended.IsDBNumberNull(txtPioneerForfeited.Text)
        txtPioneerForfeitedTotal.Text = clsExtended.FormatNumber(dToalAmount)

        ' Reads the formatted forfeited total just written above, so that total must be computed
        ' first.
        dToalAmount = clsExtended.IsDBNumberNull(txtHistoricalAdjustment.Text) + clsExtended.IsDBNumberNull(txtBalanceBF.Text) + _
                                 clsExtended.IsDBNumberNull(txtAdjustedLoss.Text) + clsExtended.IsDBNumberNull(txtOffsetPioneer.Text) + clsExtended.IsDBNumberNull(txtPioneerForfeitedTotal.Text)
        txtBalanceCF.Text = clsExtended.FormatNumber(dToalAmount)

    End Sub

End Class
