''' <summary>
''' Runs a Windows form for entering a business loss record for each business source and period,
''' including a historical adjustment and a forfeited amount, with a summary grid on one tab and the
''' detail on another. clsTrxARBusinessLoss does the retrieving, validating, saving and deleting,
''' and the form decides when each of these runs. sFinCode identifies the record being edited and is
''' empty for a new one; mblnDirty records unsaved changes and is checked on close, on tab switches
''' and on navigation. blnFormLoad mutes DataTextChanged while code fills the text boxes, and
''' blnDoubleClick tells gs_RefreshForm that RetrieveFormData owns that flag. Every save path calls
''' gf_ValidateUserSecurities, gf_Validate and gf_SaveRecord in that order and stops at the first
''' one that fails.
''' </summary>
Public Class Trx_AR_BusinessLoss

#Region "Declaration"
    Inherits FinDefTax.bsForm

    ''' <summary>
    ''' Single helper instance shared by every handler, so all calls work on the same record
    ''' context.
    ''' </summary>
    Private pclsTrxARBusinessLoss As New clsTrxARBusinessLoss

    ''' <summary>
    ''' Set Dirty by DataTextChanged and at the end of gs_RefreshForm, and set Clean after loads,
    ''' saves and resets; gf_CloseForm, gf_CloseForm2, gf_NavigateRecord and TabInfomation_Click all
    ''' read it.
    ''' </summary>
    Private mblnDirty As clsData.Modified      'flag indicates whether data are changed.
    ''' <summary>
    ''' Taken from the grid cell Fin_AR_BusinessLoss_Code and passed to retrieve, validate, save and
    ''' delete; gs_ClearForm empties it.
    ''' </summary>
    Private sFinCode As String = "" 'flag indicates code selected for modification.
    ''' <summary>
    ''' Grid row of the loaded record; NavigateUp and NavigateDown keep it between 0 and the last
    ''' row index.
    ''' </summary>
    Private iCurRow As Integer              'iCurrent row
    ''' <summary>
    ''' Held at 1 while a close is being handled so tabpDetails_Leave does not raise a second
    ''' prompt; set back to 0 whenever the close is cancelled.
    ''' </summary>
    Private iClickTime As Integer           'Click once on Toolbar
    ''' <summary>
    ''' Passed to gf_DeleteInfo; set to 1 once a stored record is loaded and to 0 by gs_ClearForm
    ''' and on return to the summary.
    ''' </summary>
    Private iDeleteDirty As Integer         'Return 1 if Delete

    Private blnFormLoad As Boolean = True 'Variable used to determine whether the form is being load
    Private blnDoubleClick As Boolean = True 'Variable used to determine whether row is being double click (from summary grid view)
    Dim dsData As New DataGridView
    ''' <summary>
    ''' Last summary filter text, applied again when the user returns to the summary tab; the dotted
    ''' placeholder counts as no filter.
    ''' </summary>
    Private lFilter As String
    Private dtTable As DataTable

#End Region

#Region "System Form Event and Functions"

    ''' <summary>
    ''' On Yes the record is saved, and any failing step cancels the close so the data stays on
    ''' screen; Cancel also keeps the form open.
    ''' </summary>
    Private Sub Trx_AR_BusinessLoss_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        iClickTime = 1
        Select Case clsData.gf_CloseForm2(Me, mblnDirty)
            Case Windows.Forms.DialogResult.Yes
                With pclsTrxARBusinessLoss
                    If .gf_ValidateUserSecurities(True) Then
                        If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) Then
                            If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtHistAdj, txtForfeited, Me.Name) Then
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
            ' No lets the close go ahead with nothing saved.
            Case Windows.Forms.DialogResult.No
            Case Windows.Forms.DialogResult.Cancel
                iClickTime = 0
                e.Cancel = True
        End Select
    End Sub

    ''' <summary>
    ''' Sets field lengths, loads the grid, year and lookups, then chooses the first input by
    ''' transaction mode.
    ''' </summary>
    Private Sub Trx_AR_BusinessLoss_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        With pclsTrxARBusinessLoss
            .gf_SetMaxlengthVer2(Me, "Trx_AR_BusinessLoss", Nothing)
            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
        End With

        ' In yearly mode the business source is the first input and Save-and-New is hidden;
        ' otherwise the period comes first.
        If gTransactionYearType = "YEAR" Then
            cboBizSource.Focus()
            tlbBsForm.ShowSaveNNewButton = False

        Else
            cboPeriod.Focus()
        End If

        blnFormLoad = False
        blnDoubleClick = False
        gs_ClearForm()
        ' Set last so that any dirty state raised by the clearing steps above is overwritten.
        mblnDirty = clsData.Modified.Clean

    End Sub

    ''' <summary>
    ''' The view permission is checked against the user group, and the form closes itself when
    ''' access is refused.
    ''' </summary>
    Private Sub Trx_AR_BusinessLoss_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        If Not (clsData.gf_ValidateAllowViewForm("MultiBizLoss", clsData.UserGroupId, False)) Then
            Me.Close()
        End If

    End Sub
#End Region

#Region "Control Properties and Functions"
    ''' <summary>
    ''' Hides the code and row-number columns in the business source lookup once its data is bound.
    ''' </summary>
    Private Sub cboBizSource_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboBizSource.DataCompleteBinding
        With cboBizSource.frmLookUpDGV.dgvLookUp
            .Columns("Fin_AR_BizSource_Code").Visible = False
            .Columns("RowNo").Visible = False
        End With
    End Sub

    Private Sub cboPeriod_DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles cboPeriod.DataCompleteBinding
        Dim dgvlookup As DataGridView

        With cboPeriod
            dgvlookup = .frmLookUpDGV.dgvLookUp
            dgvlookup.Columns("FiscalMonth").HeaderText = "Period"
            dgvlookup.Columns("FiscalMonth").Width = 150
        End With
    End Sub

    ''' <summary>
    ''' A change in either lookup reloads the detail for the new pair.
    ''' </summary>
    Private Sub cboLookUp_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboPeriod.TextChanged, cboBizSource.TextChanged
        gs_RefreshForm()
    End Sub

    ''' <summary>
    ''' Reloads the detail for the current business source and period, or clears and hides it when
    ''' either one is blank. Unless RetrieveFormData is the caller, it sets blnFormLoad for the
    ''' duration so the text boxes it fills do not count as user edits.
    ''' </summary>
    Private Sub gs_RefreshForm()

        If blnDoubleClick = False Then
            blnFormLoad = True
        End If

        mdiMain.ErrorProvider.Clear()

        ' Both keys are needed; with only one, nothing is retrieved and all amounts stay at 0.
        If cboBizSource.Text.Trim <> "" And cboPeriod.Text.Trim <> "" Then

            gs_ClearFormDetail()
            pnlData.Visible = True

            ' The adjustment, forfeited and total fields appear only in yearly mode or for period
            ' "1"; in any other period they stay hidden at the 0 set by gs_ClearFormDetail.
            If gTransactionYearType = "YEAR" Then ' Added on 20080428
                gs_RefreshFormShowHistAdjControl()
            Else
                If cboPeriod.Text = "1" Then
                    gs_RefreshFormShowHistAdjControl()
                End If
            End If

            Dim sPeriod As String = cboPeriod.Text
            With pclsTrxARBusinessLoss
                .gf_RetrieveRecord(sFinCode, sPeriod, cboBizSource)
                ' A non-empty code after the lookup means a stored record exists, so delete is
                ' enabled.
                If sFinCode <> "" Then
                    iDeleteDirty = 1
                End If
                ' Fills the editable amounts together with the aggregate loss, chargeable income
                ' and brought-forward values.
                .gs_RetrieveRecordIncludeBalBF(cboBizSource, sPeriod, txtHistAdj, txtForfeited, txtAggregateLoss, txtChargeableIncome, txtBF)
            End With

            ' Totals are recomputed here because DataTextChanged was muted while the boxes were
            ' filled.
            ps_ComputeTotal()
        Else
            gs_ClearFormDetail()
        End If

        If blnDoubleClick = False Then
            blnFormLoad = False
        End If

        ' A plain reload therefore ends Dirty; callers that only display data set Clean again
        ' afterwards.
        mblnDirty = clsData.Modified.Dirty    'Disables the Save and New Icon

    End Sub

    Private Sub gs_RefreshFormShowHistAdjControl()
        lblHistAdj.Visible = True
        txtHistAdj.Visible = True
        lblForfited.Visible = True
        txtForfeited.Visible = True
        lblTotal.Visible = True
        txtTotal.Visible = True
    End Sub

    ''' <summary>
    ''' Forgets the selected record and disables delete, resets the business source through
    ''' ReturnID, then clears the detail.
    ''' </summary>
    Private Sub gs_ClearForm()

        sFinCode = ""
        iDeleteDirty = 0
        cboBizSource.ReturnID("system", "Code")

        gs_ClearFormDetail()

    End Sub

    ''' <summary>
    ''' Hides the panel and the first-period fields, puts every amount back to "0", and makes the
    ''' adjustment and forfeited boxes editable again.
    ''' </summary>
    Private Sub gs_ClearFormDetail()
        pnlData.Visible = False

        lblHistAdj.Visible = False
        With txtHistAdj
            .Visible = False
            .Text = "0"
            .Enabled = True
            .ReadOnly = False
        End With
        txtBF.Text = "0"

        lblForfited.Visible = False
        With txtForfeited
            .Visible = False
            .Text = "0"
            .Enabled = True
            .ReadOnly = False
        End With

        lblTotal.Visible = False
        With txtTotal
            .Visible = False
            .Text = "0"
        End With

        txtAggregateLoss.Text = "0"
        txtChargeableIncome.Text = "0"
        txtBalCF.Text = "0"

    End Sub

    ''' <summary>
    ''' Starts a new entry from the summary tab, then switches to the detail tab.
    ''' </summary>
    Private Sub dgvSummary_labelAdd() Handles dgvSummary.labelAdd_Click
        blnFormLoad = True

        With pclsTrxARBusinessLoss
            .gf_ClearFormVer2(Me)
            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
            gs_ClearForm()
        End With

        blnFormLoad = False

        ' Yearly mode refreshes at once from the current business source; period mode waits for
        ' cboPeriod.TextChanged.
        If gTransactionYearType = "YEAR" Then 'Added on 20080516
            cboBizSource.Focus()
            gs_RefreshForm()
        Else
            cboPeriod.Focus()
        End If

        ' Clean is set after the refresh, which would otherwise leave the form Dirty.
        mblnDirty = clsData.Modified.Clean
        tabInfomation.SelectTab("tabpDetails")

    End Sub

    ''' <summary>
    ''' Loads the record on the clicked row and remembers its index for up/down navigation.
    ''' </summary>
    Private Sub dgvSummary_DoubleClick() Handles dgvSummary.DGV_Ext_CellDoubleClick

        ' Nothing happens on an empty grid, so CurrentRow is never read without rows.
        If dgvSummary.dgvData.RowCount <= 0 Then
            Exit Sub
        End If

        sFinCode = dgvSummary.dgvData.CurrentRow.Cells("Fin_AR_BusinessLoss_Code").Value
        iCurRow = dgvSummary.dgvData.CurrentRow.Index

        blnFormLoad = True
        RetrieveFormData()
        blnFormLoad = False

        tabInfomation.SelectTab("tabpDetails")
        If gTransactionYearType = "YEAR" Then 'Added on 20080516
            cboBizSource.Focus()
        Else
            cboPeriod.Focus()
        End If

        ' The active grid filter is kept unless it is empty or the dotted placeholder, so
        ' TabInfomation_Click can apply it again.
        If dgvSummary.lblFilter.Text <> "" Then
            If dgvSummary.lblFilter.Text <> ".........." Then
                lFilter = dgvSummary.lblFilter.Text
            End If
        End If

        iDeleteDirty = 1
        mblnDirty = clsData.Modified.Clean

    End Sub

    ''' <summary>
    ''' On leaving the details tab with unsaved data, Yes saves and starts a new entry through the
    ''' Save-and-New handler, Cancel does nothing, and any other answer discards the data and resets
    ''' the form.
    ''' </summary>
    Private Sub tabpDetails_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabpDetails.Leave

        If iClickTime = 1 Then
            Exit Sub
        End If

        ' The prompt appears only while the tab control itself has focus.
        If tabInfomation.Focused Then
            Select Case clsData.gf_CloseForm(mblnDirty)
                Case System.Windows.Forms.DialogResult.Yes
                    tlbBsForm_ToolBarbtnSaveNNew_Click()

                Case System.Windows.Forms.DialogResult.Cancel

                Case Else
                    blnFormLoad = True
                    pclsTrxARBusinessLoss.gf_ClearFormVer2(Me)
                    pclsTrxARBusinessLoss.gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
                    gs_ClearForm()
                    blnFormLoad = False
                    mblnDirty = clsData.Modified.Clean
            End Select
        End If
    End Sub

    Private Sub TabInfomation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabInfomation.Click
        ' Index 0 is the summary tab; with unsaved changes the user is sent back to the details
        ' tab.
        If Me.tabInfomation.SelectedIndex = 0 Then
            If mblnDirty <> clsData.Modified.Clean Then
                tabInfomation.SelectTab("tabpDetails")
                Exit Sub
            End If
            blnFormLoad = True
            pclsTrxARBusinessLoss.gf_ClearFormVer2(Me)
            pclsTrxARBusinessLoss.gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
            gs_ClearForm()
            blnFormLoad = False
            mdiMain.ErrorProvider.Clear()
            mblnDirty = clsData.Modified.Clean

            iDeleteDirty = 0

            ' The loop below needs a real filter; without one the grid is left unfiltered.
            If lFilter = "" Or lFilter = ".........." Then Return

            Dim iCount As Integer
            dtTable = dgvSummary.dgvData.DataSource

            ' Tries each string column between the first and the last, setting a LIKE filter on
            ' it, and stops at the first one that leaves rows. With filter ABC it tries Name Like
            ' '%ABC%' on column 1, and if no rows match it goes on to column 2.
            For iCount = 1 To dtTable.Columns.Count - 2
                If dtTable.Columns(iCount).DataType.Equals(GetType(String)) Then
                    ' Single quotes are doubled so the filter text stays a valid RowFilter string
                    ' literal.
                    dtTable.DefaultView.RowFilter = "" & dtTable.Columns(iCount).ColumnName & " Like '%" & lFilter.Replace("'", "''") & "%'"
                End If
                If dtTable.Columns(iCount).MaxLength > 0 Then
                    If dtTable.DefaultView.Count > 0 Then
                        dgvSummary.dgvData.DataSource = dtTable
                        Exit For
                    End If
                End If
            Next
        Else
            ' Moving to the details tab focuses the first input for the mode.
            If gTransactionYearType = "YEAR" Then 'Added on 20080516
                cboBizSource.Focus()
                gs_RefreshForm()
            Else
                cboPeriod.Focus()
            End If
            mblnDirty = clsData.Modified.Clean
            ' Takes the current filter unless it is the placeholder.
            If dgvSummary.lblFilter.Text = ".........." Then Return
            lFilter = dgvSummary.lblFilter.Text
        End If

    End Sub

#End Region

#Region "Tool Strip Button"

    ''' <summary>
    ''' Closes only after a successful save; marking the form Clean first means the closing handler
    ''' finds nothing left to save.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNClose_Click() Handles tlbBsForm.ToolBarbtnSaveNClose_Click

        With pclsTrxARBusinessLoss
            If .gf_ValidateUserSecurities(True) Then
                If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) Then
                    If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtHistAdj, txtForfeited, Me.Name) Then
                        mblnDirty = clsData.Modified.Clean
                        Me.Close()
                    End If
                End If
            End If
        End With

    End Sub

    ''' <summary>
    ''' After a successful save the form is reset for a new entry and stays on the details tab.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnSaveNNew_Click() Handles tlbBsForm.ToolBarbtnSaveNNew_Click

        With pclsTrxARBusinessLoss
            If .gf_ValidateUserSecurities(True) Then
                If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) Then
                    If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtHistAdj, txtForfeited, Me.Name) Then

                        blnFormLoad = True
                        .gf_ClearFormVer2(Me)
                        .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
                        gs_ClearForm()
                        blnFormLoad = False
                        mblnDirty = clsData.Modified.Clean
                        If gTransactionYearType = "YEAR" Then 'Added on 20080516 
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
    ''' The security check runs with False here, while saves pass True; gf_DeleteInfo gets
    ''' iDeleteDirty and returns Yes before the delete goes ahead. On success the form resets and
    ''' returns to the summary tab.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnDelete_Click() Handles tlbBsForm.ToolBarbtnDelete_Click
        With pclsTrxARBusinessLoss
            If .gf_ValidateUserSecurities(False) Then
                If clsData.gf_DeleteInfo(iDeleteDirty, False) = Windows.Forms.DialogResult.Yes Then
                    If .gf_DeleteRecord(sFinCode, cboPeriod, cboBizSource, Me.Name) Then
                        blnFormLoad = True
                        .gf_ClearFormVer2(Me)
                        .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
                        gs_ClearForm()
                        blnFormLoad = False
                        mblnDirty = clsData.Modified.Clean
                        tabInfomation.SelectTab("tabpSummary")
                        If gTransactionYearType = "YEAR" Then 'Added on 20080516 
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
    ''' iClickTime stays at 1 while the prompt is open; Yes hands over to Save-and-Close, and any
    ''' answer except Cancel marks the form Clean.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnClose_Click() Handles tlbBsForm.ToolBarbtnClose_Click

        iClickTime = 1
        Dim dlgCloseResult As DialogResult = clsData.gf_CloseForm(Me, mblnDirty)
        If dlgCloseResult = Windows.Forms.DialogResult.Yes Then
            Call tlbBsForm_ToolBarbtnSaveNClose_Click()
        ElseIf dlgCloseResult <> Windows.Forms.DialogResult.Cancel Then
            mblnDirty = clsData.Modified.Clean
        End If
        iClickTime = 0

    End Sub

    ''' <summary>
    ''' If gf_NavigateRecord returns Yes, the record is saved before moving, and navigation happens
    ''' only when the save succeeds; any other answer moves without saving.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnDown_Click() Handles tlbBsForm.ToolBarbtnDown_Click

        With pclsTrxARBusinessLoss

            If clsData.gf_NavigateRecord(mblnDirty) = Windows.Forms.DialogResult.Yes Then
                If .gf_ValidateUserSecurities(True) Then
                    If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) Then
                        If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtHistAdj, txtForfeited, Me.Name) Then
                            blnFormLoad = True
                            .gf_ClearFormVer2(Me)
                            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
                            gs_ClearForm()
                            ' Runs after gs_ClearForm, which emptied sFinCode; the next code comes
                            ' from the grid through iCurRow, which clearing does not change.
                            NavigateDown()
                            blnFormLoad = False
                            If gTransactionYearType = "YEAR" Then 'Added on 20080516 
                                cboBizSource.Focus()
                            Else
                                cboPeriod.Focus()
                            End If
                        End If
                    End If
                End If
            Else
                blnFormLoad = True
                Call NavigateDown()
                blnFormLoad = False
                If gTransactionYearType = "YEAR" Then 'Added on 20080516 
                    cboBizSource.Focus()
                Else
                    cboPeriod.Focus()
                End If
            End If

        End With

    End Sub

    ''' <summary>
    ''' Same flow as the Down button, moving to the previous grid row.
    ''' </summary>
    Private Sub tlbBsForm_ToolBarbtnUp_Click() Handles tlbBsForm.ToolBarbtnUp_Click

        With pclsTrxARBusinessLoss

            If clsData.gf_NavigateRecord(mblnDirty) = Windows.Forms.DialogResult.Yes Then
                If .gf_ValidateUserSecurities(True) Then
                    If .gf_Validate(mdiMain.ErrorProvider, sFinCode, cboPeriod, cboBizSource) Then
                        If .gf_SaveRecord(sFinCode, cboPeriod, cboBizSource, txtHistAdj, txtForfeited, Me.Name) Then
                            blnFormLoad = True
                            .gf_ClearFormVer2(Me)
                            .gf_IntializeForm(dgvSummary, txtYear, cboPeriod, lblPeriod, cboBizSource)
                            gs_ClearForm()
                            NavigateUp()
                            blnFormLoad = False
                            If gTransactionYearType = "YEAR" Then 'Added on 20080516 
                                cboBizSource.Focus()
                            Else
                                cboPeriod.Focus()
                            End If
                        End If
                    End If
                End If
            Else
                blnFormLoad = True
                Call NavigateUp()
                blnFormLoad = False
                If gTransactionYearType = "YEAR" Then 'Added on 20080516 
                    cboBizSource.Focus()
                Else
                    cboPeriod.Focus()
                End If
            End If

        End With

    End Sub

    ''' <summary>
    ''' Loads the previous grid row, and does nothing on the first row. Example: iCurRow 3 reads row
    ''' 2 and becomes 2. The index changes only after a successful load, and on an exception the
    ''' earlier code is restored.
    ''' </summary>
    Private Sub NavigateUp()
        Dim sPrevFinCode As String = sFinCode
        Try
            If iCurRow > 0 Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow - 1).Cells("Fin_AR_BusinessLoss_Code").Value
                RetrieveFormData()
                mblnDirty = clsData.Modified.Clean
                iCurRow = iCurRow - 1
            End If
        Catch ex As System.Exception
            sFinCode = sPrevFinCode
            blnDoubleClick = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the next grid row. With 5 rows the last index is 4, so nothing moves when iCurRow is
    ''' 4. On an exception the earlier code is restored.
    ''' </summary>
    Private Sub NavigateDown()
        Dim sPrevFinCode As String = sFinCode
        Try
            If iCurRow < dgvSummary.dgvData.Rows.Count - 1 Then
                sFinCode = dgvSummary.dgvData.Rows(iCurRow + 1).Cells("Fin_AR_BusinessLoss_Code").Value
                RetrieveFormData()
                mblnDirty = clsData.Modified.Clean
                iCurRow = iCurRow + 1
            End If
        Catch ex As System.Exception
            sFinCode = sPrevFinCode
            blnDoubleClick = False
            gclsError.gf_ErrorHandler(ex, True)
        End Try

    End Sub

    ''' <summary>
    ''' blnDoubleClick keeps gs_RefreshForm from touching blnFormLoad, which the caller sets. Only a
    ''' successful retrieve refreshes the detail, recomputes totals and enables delete.
    ''' </summary>
    Private Sub RetrieveFormData()

        blnDoubleClick = True
        With pclsTrxARBusinessLoss
            If .gf_RetrieveRecord(sFinCode, cboPeriod, cboBizSource) Then
                gs_RefreshForm()
                ps_ComputeTotal()
                iDeleteDirty = 1
            End If
        End With
        blnDoubleClick = False

    End Sub

#End Region

#Region "Compute Total"

    ''' <summary>
    ''' Handles user edits to the adjustment or forfeited amount by marking the form Dirty, clearing
    ''' earlier validation errors and recomputing.
    ''' </summary>
    Private Sub DataTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtForfeited.TextChanged, txtHistAdj.TextChanged
        If blnFormLoad Then Exit Sub 'blnFormLoad = true -> During when data validated and load from db; false -> user key in something into it

        mblnDirty = clsData.Modified.Dirty
        mdiMain.ErrorProvider.Clear()

        ps_ComputeTotal()

    End Sub

    ''' <summary>
    ''' Total = adjustment + brought forward − forfeited; for example 1,000 + 500 − 200 = 1,300.
    ''' Balance carried forward = aggregate loss + chargeable income; for example 3,000 + 2,000 =
    ''' 5,000.
    ''' </summary>
    Private Sub ps_ComputeTotal()
        Dim dblAmount As Double

        dblAmount = clsExtended.IsDBNumberNull(txtHistAdj.Text) + clsExtended.IsDBNumberNull(txtBF.Text) - clsExtended.IsDBNumberNull(txtForfeited.Text)
        txtTotal.Text = clsExtended.FormatNumber(dblAmount, False)

        dblAmount = clsExtended.IsDBNumberNull(txtAggregateLoss.Text) + clsExtended.IsDBNumberNull(txtChargeableIncome.Text)
        txtBalCF.Text = clsExtended.FormatNumber(dblAmount, False)

    End Sub

#End Region


End Class
