' Windows Forms screen for keeping an amount and remarks for each period and business source. It
' has a summary grid tab and a details tab. Retrieval, validation, saving and deletion all go
' through pclsTrxARUnderOverProvCurrentTax, which is handed the controls it reads or fills. The
' form tracks the loaded record in sFinCode, the grid row in iCurRow and unsaved edits in
' mblnDirty, and it uses blnFormLoad to stop code-driven text changes from counting as edits. The
' close, save-and-close, save-and-new, Up and Down paths each check security, then validate, then
' save, and stop at the first step that fails.
Imports VB = Microsoft.VisualBasic
Imports DrateTix
Imports FinDefTax.clsData
Public Class Trx_AR_UnderOverProvCurrentTax
    Inherits bsForm

#Region "Initialise Variant"
    ''' <summary>
    ''' Owns all data access for the form, so every load, check, save and delete call goes through
    ''' it.
    ''' </summary>
    Dim pclsTrxARUnderOverProvCurrentTax As New clsTrxARUnderOverProvCurrentTax()
    ''' <summary>
    ''' Set Dirty by user edits and by gs_RefreshForm, and set Clean after a load, save, delete or
    ''' navigation; the close, navigate and tab handlers pass it to their save prompts.
    ''' </summary>
    Dim mblnDirty As Modified
    ''' <summary>
    ''' Code of the record shown in the details tab, with empty meaning a new record; it is read
    ''' from the grid on double-click and navigation, and tested right after the lookup in
    ''' gs_RefreshForm.
    ''' </summary>
    Dim sFinCode As String = ""

    ''' <summary>
    ''' This is the summary grid row used by Up and Down. It starts at 0 and is changed by the
    ''' navigation routines and by opening a row from the summary grid.
    ''' </summary>
    Dim iCurRow As Integer
    ''' <summary>
    ''' Set to 1 while a close prompt is open so that tabpDetails_Leave, which fires as focus moves,
    ''' skips its own save prompt; reset to 0 when closing is cancelled or fails.
    ''' </summary>
    Dim iClickTime As Integer
    ''' <summary>
    ''' 1 when a stored record is loaded and 0 for a new one; it is handed to gf_DeleteInfo before
    ''' any delete.
    ''' </summary>
    Dim iDeleteDirty As Integer
    ''' <summary>
    ''' True while controls are filled by code, so DataTextChanged does not mark the form Dirty; it
    ''' starts True to cover the filling done during Load.
    ''' </summary>
    Dim blnFormLoad As Boolean = True
    ''' <summary>
    ''' True only inside RetrieveFormData; while it is set, gs_RefreshForm leaves blnFormLoad to its
    ''' caller.
    ''' </summary>
    Dim blnDoubleClick As Boolean = True
    Dim dsData As New DataGridView
    ''' <summary>
    ''' Last summary-grid filter text, reapplied on returning to the first tab; the dotted
    ''' placeholder counts as no filter.
    ''' </summary>
    Dim lFilter As String
    Dim dtTable As DataTable
#End Region

#Region "Form Event"
    ''' <summary>
    ''' On Yes the record is saved first, and closing is cancelled if the security check, validation
    ''' or save fails; No closes without saving; Cancel keeps the form open.
    ''' </summary>
    Private Sub Trx_AR_UnderOverProvCurrentTax_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim iChoice As Windows.Forms.DialogResult
        iClickTime = 1
        iChoice = clsData.gf_CloseForm2(Me, mblnDirty)

        Select Case iChoice
            Case Windows.Forms.DialogResult.Yes
                With pclsTrxARUnderOverProvCurrentTax
                    If .gf_ValidateUserSecurities(True) Then
                        If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) Then
                            If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtRemarks, txtAmount, Name) Then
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
            Case Windows.Forms.DialogResult.No
            Case Windows.Forms.DialogResult.Cancel
                iClickTime = 0
                e.Cancel = True
        End Select
    End Sub

    ''' <summary>
    ''' Clearing the form fires the text handlers after blnFormLoad is turned off, which marks the
    ''' form Dirty, so Clean is set last. In YEAR mode focus starts on the business source and
    ''' Save-and-New is hidden.
    ''' </summary>
    Private Sub Trx_AR_UnderOverProvCurrentTax_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        With pclsTrxARUnderOverProvCurrentTax
            .gf_SetMaxlengthVer2(Me, "Trx_AR_UnderOverProvCurrentTax", Nothing)

            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)

            If gTransactionYearType = "YEAR" Then
                cboBizSource.Focus()
                tlbBsForm.ShowSaveNNewButton = False
            Else
                cboPeriod.Focus()
            End If
        End With

        blnFormLoad = False
        blnDoubleClick = False

        gs_ClearForm()

        mblnDirty = Modified.Clean
    End Sub

    Private Sub Trx_AR_UnderOverProvCurrentTax_Shown(sender As Object, e As EventArgs) _
            Handles Me.Shown
        ' The user group's view right is checked once the form is displayed, and the form closes
        ' itself if it is refused.
        If gf_ValidateAllowViewForm("MultiUnderOver", UserGroupId, False) = False Then Me.Close()
    End Sub

#End Region

#Region "Look Up"
    ''' <summary>
    ''' Hides the code and row-number columns in the business-source lookup once it is bound.
    ''' </summary>
    Private Sub cboBizSource_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboBizSource.DataCompleteBinding
        With cboBizSource.frmLookUpDGV.dgvLookUp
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
    ''' Any change to either lookup reloads the detail panel for the new period and source.
    ''' </summary>
    Private Sub cboLookUp_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboBizSource.TextChanged, cboPeriod.TextChanged
        gs_RefreshForm()
    End Sub
#End Region

#Region "Custom Private Function"
    ''' <summary>
    ''' The panel is shown and filled only when both lookups have text; otherwise it is cleared and
    ''' hidden. It always ends by marking Dirty, so callers that only load data set Clean
    ''' afterwards.
    ''' </summary>
    Private Sub gs_RefreshForm()
        ' Outside RetrieveFormData, blnFormLoad is held True here so the text boxes filled below
        ' do not count as edits.
        If blnDoubleClick = False Then blnFormLoad = True
        mdiMain.ErrorProvider.Clear()

        If cboBizSource.Text.Trim <> "" And cboPeriod.Text.Trim <> "" Then
            gs_ClearFormDetail()

            pnlData.Visible = True

            Dim sCode As String = cboPeriod.Text

            With pclsTrxARUnderOverProvCurrentTax
                ' The first call looks up the record for this period and source; iDeleteDirty is
                ' then set from whether sFinCode is non-empty, and the second call fills remarks
                ' and amount.
                .gf_RetrieveRecord(sFinCode, sCode, cboBizSource)
                If sFinCode <> "" Then iDeleteDirty = 1 Else iDeleteDirty = 0
                .gf_RetrieveRecord(sFinCode, cboPeriod, cboBizSource, txtRemarks, txtAmount, False)

            End With
        Else
            gs_ClearFormDetail()
        End If
        If blnDoubleClick = False Then blnFormLoad = False
        mblnDirty = Modified.Dirty
    End Sub

    ''' <summary>
    ''' Resets to a new record: the code and delete flag are cleared, the business-source lookup is
    ''' set through ReturnID, and the detail panel is emptied.
    ''' </summary>
    Private Sub gs_ClearForm()
        sFinCode = ""
        iDeleteDirty = 0

        cboBizSource.ReturnID("system", "Code")
        gs_ClearFormDetail()
    End Sub

    Private Sub gs_ClearFormDetail()
        pnlData.Visible = False

        txtRemarks.Text = ""
        ' The amount is reset to "0", not to an empty string.
        txtAmount.Text = "0"
    End Sub

#End Region

#Region "dgvSummary Event"
    ''' <summary>
    ''' Starts a new record. In YEAR mode gs_RefreshForm runs at once, which leaves the form Dirty,
    ''' so Clean is set at the end.
    ''' </summary>
    Private Sub dgvSummary_labelAdd() Handles dgvSummary.labelAdd_Click
        blnFormLoad = True

        With pclsTrxARUnderOverProvCurrentTax
            .gf_ClearFormVer2(Me)
            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
            gs_ClearForm()
        End With

        blnFormLoad = False

        If gTransactionYearType = "YEAR" Then
            cboBizSource.Focus()

            gs_RefreshForm()
        Else
            cboPeriod.Focus()
        End If

        mblnDirty = Modified.Clean
        tabInfomation.SelectTab("tabpDetails")
    End Sub
    ''' <summary>
    ''' Loads the double-clicked row and stores its index for Up and Down. It also keeps the grid's
    ''' filter text unless that text is the dotted placeholder.
    ''' </summary>
    Private Sub dgvSummary_DoubleClick() Handles dgvSummary.DGV_Ext_CellDoubleClick
        If dgvSummary.dgvData.RowCount <= 0 Then Exit Sub

        sFinCode = dgvSummary.dgvData.CurrentRow.Cells("Fin_AR_UnderOverProvCurrentTax_Code").Value
        iCurRow = dgvSummary.dgvData.CurrentRow.Index

        blnFormLoad = True
        RetrieveFormData()
        blnFormLoad = False

        tabInfomation.SelectTab("tabpDetails")

        If gTransactionYearType = "YEAR" Then cboBizSource.Focus() Else cboPeriod.Focus()

        If dgvSummary.lblFilter.Text <> "" Then
            If dgvSummary.lblFilter.Text <> ".........." Then lFilter = dgvSummary.lblFilter.Text
        End If
        ' Set after RetrieveFormData, so it is 1 even when the retrieval returned False.
        iDeleteDirty = 1
        mblnDirty = Modified.Clean
    End Sub
#End Region

#Region "tabInfomation Event"
    ''' <summary>
    ''' Skipped while a close is in progress. When the tab control has focus, the user is asked
    ''' about unsaved edits: Yes runs Save and New, Cancel does nothing, and any other answer
    ''' discards the edits and resets the form.
    ''' </summary>
    Private Sub tabpDetails_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabpDetails.Leave
        If iClickTime = 1 Then
        Else
            If tabInfomation.Focused = True Then
                Dim iChoice As Windows.Forms.DialogResult = gf_CloseForm(mblnDirty)
                If iChoice = Windows.Forms.DialogResult.Yes Then
                    tlbBsForm_ToolBarbtnSaveNNew_Click()
                ElseIf iChoice <> Windows.Forms.DialogResult.Cancel Then
                    blnFormLoad = True
                    With pclsTrxARUnderOverProvCurrentTax
                        .gf_ClearFormVer2(Me)
                        .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
                        gs_ClearForm()
                    End With
                    blnFormLoad = False
                    mblnDirty = Modified.Clean
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' On the first tab a Dirty form is sent back to the details tab. Otherwise the form is reset
    ''' and the saved filter is reapplied to the grid. On the other tab, YEAR mode refreshes the
    ''' details and the current filter label is stored.
    ''' </summary>
    Private Sub TabInfomation_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles tabInfomation.Click
        If tabInfomation.SelectedIndex = 0 Then
            If mblnDirty = Modified.Dirty Then
                tabInfomation.SelectTab("tabpDetails")
                Exit Sub
            End If
            blnFormLoad = True
            With pclsTrxARUnderOverProvCurrentTax
                .gf_ClearFormVer2(Me)
                .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
                gs_ClearForm()
            End With
            blnFormLoad = False

            mdiMain.ErrorProvider.Clear()
            mblnDirty = Modified.Clean
            iDeleteDirty = 0

            If lFilter = "" Or lFilter = ".........." Then Exit Sub
            dtTable = dgvSummary.dgvData.DataSource
            Dim iCol As Integer
            ' Skips the first and last columns. Each string column gets a Like filter with quotes
            ' doubled; for example, the filter ab'c on column C1 gives C1 Like '%ab''c%'. The loop
            ' stops at the first column with a MaxLength that leaves rows visible, and rebinds the
            ' table.
            For iCol = 1 To dtTable.Columns.Count - 2
                If dtTable.Columns(iCol).DataType.Equals(GetType(System.String)) Then
                    dtTable.DefaultView.RowFilter = "" & dtTable.Columns(iCol).ColumnName & _
                        " Like '%" & lFilter.Replace("'", "''") & "%'"
                End If
                If dtTable.Columns(iCol).MaxLength > 0 Then
                    If dtTable.DefaultView.Count > 0 Then
                        dgvSummary.dgvData.DataSource = dtTable

                        Exit For
                    End If
                End If
            Next
        Else
            If gTransactionYearType = "YEAR" Then
                cboBizSource.Focus()

                gs_RefreshForm()
            Else
                cboPeriod.Focus()
            End If

            mblnDirty = Modified.Clean

            If dgvSummary.lblFilter.Text = ".........." Then Exit Sub

            lFilter = dgvSummary.lblFilter.Text
        End If
    End Sub
#End Region

#Region "tlbBsForm toolbar"
    ''' <summary>
    ''' The form closes only when the security check, validation and save all succeed.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNClose_Click() Handles tlbBsForm.ToolBarbtnSaveNClose_Click
        With pclsTrxARUnderOverProvCurrentTax
            If .gf_ValidateUserSecurities(True) Then
                If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) Then
                    If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtRemarks, txtAmount, Name) Then
                        mblnDirty = Modified.Clean
                        Me.Close()
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' After a successful save the form is reset to a new record, with focus placed according to
    ''' gTransactionYearType.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNNew_Click() Handles tlbBsForm.ToolBarbtnSaveNNew_Click
        With pclsTrxARUnderOverProvCurrentTax
            If .gf_ValidateUserSecurities(True) Then
                If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) Then
                    If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtRemarks, txtAmount, Name) Then
                        blnFormLoad = True
                        .gf_ClearFormVer2(Me)
                        .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
                        gs_ClearForm()
                        blnFormLoad = False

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
    ''' Deletion uses the non-save security check and a confirmation based on iDeleteDirty, and
    ''' removes the record by sFinCode. On success the form is reset and the summary tab is shown.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnDelete_Click() Handles tlbBsForm.ToolBarbtnDelete_Click
        With pclsTrxARUnderOverProvCurrentTax
            If .gf_ValidateUserSecurities(False) Then
                If gf_DeleteInfo(iDeleteDirty, False) = Windows.Forms.DialogResult.Yes Then
                    If .gf_DeleteRecord(sFinCode, Name) Then
                        blnFormLoad = True
                        .gf_ClearFormVer2(Me)
                        .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
                        gs_ClearForm()
                        blnFormLoad = False
                        mblnDirty = Modified.Clean
                        iDeleteDirty = 0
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
    ''' Yes hands off to Save and Close, which closes only if the save succeeds. No just marks the
    ''' form Clean, so a later FormClosing prompt sees no pending edits. iClickTime covers only the
    ''' prompt.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnClose_Click() Handles tlbBsForm.ToolBarbtnClose_Click
        Dim iChoice As Windows.Forms.DialogResult

        iClickTime = 1
        iChoice = clsData.gf_CloseForm(Me, mblnDirty)
        If iChoice = Windows.Forms.DialogResult.Yes Then
            tlbBsForm_ToolBarbtnSaveNClose_Click()
        End If
        If iChoice = Windows.Forms.DialogResult.No Then mblnDirty = Modified.Clean
        iClickTime = 0
    End Sub

    ''' <summary>
    ''' When the prompt answers Yes, the record is saved, the form is cleared and the next row is
    ''' loaded. Any other answer moves without saving. The move still works after clearing because
    ''' gs_ClearForm does not reset iCurRow.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnDown_Click() Handles tlbBsForm.ToolBarbtnDown_Click
        With pclsTrxARUnderOverProvCurrentTax
            If clsData.gf_NavigateRecord(mblnDirty) = Windows.Forms.DialogResult.Yes Then
                If .gf_ValidateUserSecurities(True) Then
                    If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) Then
                        If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtRemarks, txtAmount, Name) Then
                            blnFormLoad = True
                            .gf_ClearFormVer2(Me)
                            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
                            gs_ClearForm()
                            NavigateDown()

                            blnFormLoad = False

                            If gTransactionYearType = "YEAR" Then cboBizSource.Focus() Else cboPeriod.Focus()
                        End If
                    End If
                End If
            Else
                blnFormLoad = True
                NavigateDown()
                blnFormLoad = False

                If gTransactionYearType = "YEAR" Then cboBizSource.Focus() Else cboPeriod.Focus()
            End If
        End With
    End Sub

    Private Sub tlbBsForm_ToolBarbtnUp_Click() Handles tlbBsForm.ToolBarbtnUp_Click
        With pclsTrxARUnderOverProvCurrentTax
            If clsData.gf_NavigateRecord(mblnDirty) = Windows.Forms.DialogResult.Yes Then
                If .gf_ValidateUserSecurities(True) Then
                    If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) Then
                        If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtRemarks, txtAmount, Name) Then
                            blnFormLoad = True

                            .gf_ClearFormVer2(Me)
                            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
                            gs_ClearForm()
                            NavigateUp()

                            blnFormLoad = False

                            If gTransactionYearType = "YEAR" Then cboBizSource.Focus() Else cboPeriod.Focus()
                        End If
                    End If
                End If
            Else
                blnFormLoad = True
                NavigateUp()
                blnFormLoad = False

                If gTransactionYearType = "YEAR" Then cboBizSource.Focus() Else cboPeriod.Focus()
            End If
        End With
    End Sub
#End Region

#Region "Custom Private Function "
    ''' <summary>
    ''' Does nothing at row 0. iCurRow moves only after the retrieval finishes without an exception;
    ''' on an exception sFinCode is restored. For example, iCurRow 3 loads grid row 2 and becomes 2.
    ''' </summary>
    Private Sub NavigateUp()
        Dim sOldFinCode As String = sFinCode
        Try
            If iCurRow > 0 Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow - 1).Cells("Fin_AR_UnderOverProvCurrentTax_Code").Value
                RetrieveFormData()
                mblnDirty = Modified.Clean
                iCurRow = iCurRow - 1
            End If
        Catch ex As Exception
            sFinCode = sOldFinCode
            blnDoubleClick = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Moves only while a later row exists; with 5 rows it stops once iCurRow reaches 4. It
    ''' restores sFinCode on an exception, as NavigateUp does.
    ''' </summary>
    Private Sub NavigateDown()
        Dim sOldFinCode As String = sFinCode
        Try
            If iCurRow < dgvSummary.dgvData.Rows.Count - 1 Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow + 1).Cells("Fin_AR_UnderOverProvCurrentTax_Code").Value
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
    ''' Loads the record for sFinCode and then refreshes the detail panel. blnDoubleClick keeps
    ''' gs_RefreshForm from clearing blnFormLoad, and iDeleteDirty is set only when the retrieval
    ''' returns True.
    ''' </summary>
    Private Sub RetrieveFormData()
        blnDoubleClick = True

        With pclsTrxARUnderOverProvCurrentTax
            If .gf_RetrieveRecord(sFinCode, cboPeriod, cboBizSource, txtRemarks, txtAmount, True) Then
                gs_RefreshForm()
                iDeleteDirty = 1
            End If
        End With

        blnDoubleClick = False
    End Sub

    ''' <summary>
    ''' Edits to remarks or amount mark the form Dirty and clear old validation marks, except while
    ''' code is filling the controls.
    ''' </summary>
    Private Sub DataTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
            txtRemarks.TextChanged, txtAmount.TextChanged
        If blnFormLoad = False Then
            mblnDirty = Modified.Dirty

            mdiMain.ErrorProvider.Clear()
        End If
    End Sub

#End Region

End Class
